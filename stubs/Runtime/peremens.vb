' Replaces the run-time library of the generated code (its project, named objects and event records).
Imports System.Globalization
Imports System.Reflection

Public Module peremens
    Public ReadOnly RunProj As New Proekt
    ''' <summary>
    ''' The running program and its project are one object.
    ''' </summary>
    Public ReadOnly proj As Proekt = RunProj
    ''' <summary>
    ''' Marks the name of an event's parameter in ParamyUp.
    ''' </summary>
    Public Const MyZnak As String = "#"

    ''' <summary>
    ''' Takes a Boolean, its text ("True"/"False") or "Да"/"Нет".
    ''' </summary>
    Public Function returnBoolean(ByVal x As Object) As Boolean
        If TypeOf x Is Boolean Then Return x
        Return DaOrNet(x) OrElse UCase(CStr(x)) = "TRUE"
    End Function

    Public Function DaOrNet(ByVal x As Object) As Boolean
        Return UCase(CStr(x)) = UCase("Да")
    End Function

    ''' <summary>
    ''' A number or its text in the program's culture; anything else is 0.
    ''' </summary>
    Public Function ToDouble(ByVal x As Object) As Double
        Dim d As Double
        If TypeOf x Is Double Then Return x
        Double.TryParse(CStr(x), d)
        Return d
    End Function

    ''' <summary>
    ''' The program's language is Russian, so a word stays as it is.
    ''' </summary>
    Public Function trans(ByVal word As String, ByVal ParamArray rest() As Object) As String
        Return word
    End Function

    Public Function GetObjFromUniqName(ByVal name As String) As Object
        Return RunProj.GetObjFromUniqName(name)
    End Function

    ''' <summary>
    ''' Starts a file or opens a link. Where Mono's own start fails (on a link, or on a file that
    ''' is not executable), the system's opener, xdg-open, is given it.
    ''' </summary>
    Friend Sub Otkryt(ByVal file As String, Optional ByVal arguments As String = "")
        Try
            Process.Start(New ProcessStartInfo(file, arguments) With {.UseShellExecute = True})
        Catch ex As ComponentModel.Win32Exception
            Process.Start(New ProcessStartInfo("xdg-open", """" & file & """") With {.UseShellExecute = False})
        End Try
    End Sub
End Module

Public Class Proekt
    Public isCLOSING As Boolean
    Private Initializing As Boolean
    Private ReadOnly Objects As New Dictionary(Of String, Object)

    ''' <summary>
    ''' True while the start code builds the windows. The programs are Russian, so their culture
    ''' is set as the start begins.
    ''' </summary>
    Public Property isINITIALIZATED As Boolean
        Get
            Return Initializing
        End Get
        Set(ByVal value As Boolean)
            If value Then
                CultureInfo.DefaultThreadCurrentCulture = New CultureInfo("ru-RU")
                Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.DefaultThreadCurrentCulture
            End If
            Initializing = value
        End Set
    End Property

    ''' <summary>
    ''' Registers every object of a program's module under the unique name its field gives:
    ''' form & "0" & object & "0", "_" for a space, an index in place of the last "0".
    ''' </summary>
    Public Sub Registerobjects(ByVal programModule As Type)
        For Each p In programModule.GetProperties(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
            Dim o = p.GetValue(Nothing)
            If o Is Nothing OrElse o.GetType.Assembly IsNot GetType(Props).Assembly Then Continue For
            Dim form = p.Name.Substring(0, p.Name.IndexOf("0"c))
            Dim name = p.Name.Substring(form.Length + 1)
            If name.EndsWith("0") Then
                name = name.Substring(0, name.Length - 1)
            Else
                Dim index = name.Length
                Do While Char.IsDigit(name(index - 1))
                    index -= 1
                Loop
                name = name.Substring(0, index) & "[" & name.Substring(index) & "]"
            End If
            Dim uniq = Probely(form) & "." & Probely(name)
            o.MyObj.UniqName = uniq
            Objects(uniq) = o
        Next
    End Sub

    Private Function Probely(ByVal name As String) As String
        Return name.Substring(0, 1) & name.Substring(1).Replace("_", " ")
    End Function

    ''' <summary>
    ''' "Form.Object"; "Form.Array[Все]" is every element of the array at once.
    ''' </summary>
    Public Function GetObjFromUniqName(ByVal name As String) As Object
        If name.EndsWith("[Все]") Then
            Dim vse = name.Substring(0, name.Length - 4)
            Return New ObjArray(Objects.Where(Function(kv) kv.Key.StartsWith(vse)).Select(Function(kv) kv.Value))
        End If
        Return Objects(name)
    End Function
End Class

''' <summary>
''' All elements of an array of objects: setting Visible sets it on each.
''' </summary>
Public Class ObjArray
    Private ReadOnly Elements As IEnumerable(Of Object)

    Public Sub New(ByVal elements As IEnumerable(Of Object))
        Me.Elements = elements
    End Sub

    Public ReadOnly Property Props As ObjArray = Me

    Public WriteOnly Property Visible As String
        Set(ByVal value As String)
            For Each o In Elements
                o.Props.Visible = value
            Next
        End Set
    End Property
End Class

''' <summary>
''' The record of one event: its object's descriptor and the event's parameters.
''' </summary>
Public Class PropertysSobyt
    Public MyObj As Props
    Private e As Object

    Public Sub New(ByVal MyObj As Props, ByVal e As Object, Optional ByVal sender As Object = Nothing, Optional ByVal name As String = "")
        Me.MyObj = MyObj
        Me.e = e
    End Sub

    Public Function ParamyUp(ByVal param As String) As Object
        Select Case param.Substring(MyZnak.Length)
            Case "МЫШЬ X"
                Return e.X
            Case "МЫШЬ Y"
                Return e.Y
            Case "НАЖАТАЯ КЛАВИША"
                Return If(e.KeyCode = Keys.Enter, "Enter", e.KeyCode.ToString)
            Case "НОМЕР СТРОКИ"
                Return e.RowIndex
        End Select
        Return ""
    End Function

    Public Sub Zavershit()
        e = Nothing
    End Sub
End Class
