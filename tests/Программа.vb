' The tests' way into a program: its own start on a thread of its own with a message loop, as the
' program runs it; the tests act on that thread and answer its dialogs as a user would.
Imports System.Threading

Public Module Программа
    Private Поток As Thread

    ''' <summary>
    ''' Runs the program's start and shows Окно1, once for all the tests. A dialog that no test
    ''' answers is closed after 10 to 20 s, so that the test fails instead of waiting.
    ''' </summary>
    Public Sub Запустить()
        If Поток IsNot Nothing Then Return
        Dim готово As New ManualResetEvent(False)
        Поток = New Thread(Sub()
                               Инициализация()
                               Окно10Окно10.Show()
                               Dim сторож As New System.Windows.Forms.Timer With {.Interval = 10000}
                               Dim открытые As New List(Of Form)
                               AddHandler сторож.Tick, Sub()
                                                           Dim прежние = открытые
                                                           открытые = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList
                                                           For Each окно In открытые.Intersect(прежние).ToList
                                                               окно.Close()
                                                           Next
                                                       End Sub
                               сторож.Start()
                               готово.Set()
                               Application.Run()
                           End Sub)
        Поток.SetApartmentState(ApartmentState.STA)
        Поток.IsBackground = True
        Поток.Start()
        готово.WaitOne()
    End Sub

    ''' <summary>
    ''' Acts on the program's thread, after the events already queued there.
    ''' </summary>
    Public Function Выполнить(Of T)(ByVal действие As Func(Of T)) As T
        Запустить()
        Return Окно10Окно10.Invoke(Function()
                                      Application.DoEvents()
                                      Return действие()
                                  End Function)
    End Function

    Public Sub Выполнить(ByVal действие As Action)
        Выполнить(Function()
                      действие()
                      Return True
                  End Function)
    End Sub

    ''' <summary>
    ''' The next dialog that opens is answered by its button кнопка, after текст is typed into its
    ''' box for a file's name, as a user would; a dialog with no such button is closed. прежде sees
    ''' the dialog first. Gives the dialog's title once it is answered.
    ''' </summary>
    Public Function Ответить(ByVal кнопка As String, Optional ByVal текст As String = Nothing, Optional ByVal прежде As Action(Of Form) = Nothing) As Runtime.CompilerServices.StrongBox(Of String)
        Dim заголовок As New Runtime.CompilerServices.StrongBox(Of String)
        Dim окна = Выполнить(Function() Application.OpenForms.Cast(Of Form).ToList)
        Dim часы = Выполнить(Function() New System.Windows.Forms.Timer With {.Interval = 100})
        AddHandler часы.Tick, Sub()
                                  Dim окно = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) Not окна.Contains(f) AndAlso f.Visible AndAlso f.Modal)
                                  If окно Is Nothing Then Return
                                  часы.Stop()
                                  заголовок.Value = окно.Text
                                  If текст IsNot Nothing Then Найти(Of ComboBox)(окно, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).First.Text = текст
                                  If прежде IsNot Nothing Then прежде(окно)
                                  Dim ответ = Найти(Of Button)(окно, Function(b) b.Text = кнопка).FirstOrDefault
                                  If ответ Is Nothing Then окно.Close() Else ответ.PerformClick()
                              End Sub
        Выполнить(AddressOf часы.Start)
        Return заголовок
    End Function

    Private Function Найти(Of T As Control)(ByVal где As Control, ByVal условие As Func(Of T, Boolean)) As IEnumerable(Of T)
        Return где.Controls.OfType(Of T).Where(условие).Concat(где.Controls.Cast(Of Control).SelectMany(Function(c) Найти(c, условие)))
    End Function

    ''' <summary>
    ''' Puts a fake system opener (xdg-open) in папка, first on PATH. Gives what it was handed,
    ''' once it has been (at most 10 s later).
    ''' </summary>
    Public Function Открыватель(ByVal папка As String) As Func(Of String)
        Dim журнал = Path.Combine(папка, "открыто"), скрипт = Path.Combine(папка, "xdg-open")
        File.WriteAllText(скрипт, "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & журнал & """" & vbLf)
        Process.Start("chmod", "+x """ & скрипт & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", папка & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return Function()
                   Threading.SpinWait.SpinUntil(Function() File.Exists(журнал) AndAlso File.ReadAllText(журнал).EndsWith(vbLf), 10000)
                   Return If(File.Exists(журнал), File.ReadAllText(журнал), "")
               End Function
    End Function

    ''' <summary>
    ''' Raises an object's event as the user's action would (MouseDown, Click, DoubleClick…).
    ''' </summary>
    Public Sub Поднять(ByVal объект As Object, ByVal событие As String, Optional ByVal e As EventArgs = Nothing)
        Dim метод = объект.GetType.GetMethod("On" & событие, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        If e Is Nothing Then e = If(метод.GetParameters(0).ParameterType Is GetType(MouseEventArgs), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0), EventArgs.Empty)
        метод.Invoke(объект, {e})
    End Sub

    ''' <summary>
    ''' The program run as its own process, for the jobs that end it: the start, then a click on
    ''' the item or a close of the window that args names.
    ''' </summary>
    Public Sub Main(ByVal args() As String)
        Инициализация()
        Dim часы As New System.Windows.Forms.Timer With {.Interval = 500}
        AddHandler часы.Tick, Sub()
                                  часы.Stop()
                                  If args(0) = "Закрыть" Then Окно10Окно10.Close() Else Поднять(RunProj.GetObjFromUniqName(args(0)).MyObj.obj, args(1))
                              End Sub
        часы.Start()
        Application.Run(Окно10Окно10)
    End Sub

    ''' <summary>
    ''' Runs the test program as its own process and tells whether it ended by itself, cleanly:
    ''' with exit code 0.
    ''' </summary>
    Public Function Закончилась(ByVal args As String) As Boolean
        Dim p = Process.Start(New ProcessStartInfo("mono", """" & New Uri(Reflection.Assembly.GetExecutingAssembly.CodeBase).LocalPath & """ " & args) With {.UseShellExecute = False})
        Dim конец = p.WaitForExit(30000)
        If Not конец Then p.Kill()
        Return конец AndAlso p.ExitCode = 0
    End Function
End Module
