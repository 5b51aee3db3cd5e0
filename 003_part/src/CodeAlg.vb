Partial Module CodeAlg

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to these objects, and As New creates each
    ''' instance when the module is first used, so every handler has an object to bind to.
    ''' </summary>
    Public WithEvents Окно10Окно10 As New runF
    Public WithEvents Окно10Панель_инструментов10 As New runTPl
    Public WithEvents Окно10Текст10 As New runTB
    Public WithEvents Окно10НадписьЗагрузка0 As New runLb
    Public WithEvents Окно10ПамятьВырезали0 As New runM
    Public WithEvents Окно10ПамятьКопирования0 As New runM
    Public WithEvents Окно10ПамятьНовоеИмя0 As New runM
    Public WithEvents Окно10ПамятьНомерСтроки0 As New runM
    Public WithEvents Окно10ПамятьРазмер0 As New runM
    Public WithEvents Окно10ПамятьРасширения0 As New runM
    Public WithEvents Окно10ПамятьСчетчик0 As New runM
    Public WithEvents Окно10ПамятьФайл0 As New runM
    Public WithEvents Окно10ПамятьФайлы0 As New runM
    Public WithEvents Окно10ПамятьЧислоФайлов0 As New runM
    ''' <summary>
    ''' A second runF window whose Disposed and FormClosing handlers below repeat the logic used for
    ''' Окно10Окно10, reading their own Props.
    ''' </summary>
    Public WithEvents _Полезные_объекты0_Полезные_объекты0 As New runF
    ''' <summary>
    ''' Each PoleznieObj is built from its own underscore-prefixed name string.
    ''' </summary>
    Public WithEvents _Полезные_объекты0_Экран0 As New PoleznieObj("_Экран")
    Public WithEvents _Полезные_объекты0_Файлы_и_папки0 As New PoleznieObj("_Файлы и папки")
    Public WithEvents _Полезные_объекты0_Прерывания0 As New PoleznieObj("_Прерывания")
    Public WithEvents _Полезные_объекты0_Система0 As New PoleznieObj("_Система")
    Public WithEvents _Полезные_объекты0_Реестр0 As New PoleznieObj("_Реестр")
    Public WithEvents _Полезные_объекты0_Вызвать_событие0 As New PoleznieObj("_Вызвать событие")
    Public WithEvents _Полезные_объекты0_Текст0 As New PoleznieObj("_Текст")
    Public WithEvents _Полезные_объекты0_Показать_сообщение0 As New PoleznieObj("_Показать сообщение")
    Public WithEvents _Полезные_объекты0_Дата0 As New PoleznieObj("_Дата")
    Public WithEvents _Полезные_объекты0_Расширенные_возможности0 As New PoleznieObj("_Расширенные возможности")

    ''' <summary>
    ''' Runs after the window has been disposed; only a window whose MainForm property passes
    ''' DaOrNet ends the application, and any other window just goes away.
    ''' </summary>
    Public Sub Окно10Окно10_DisposedEnd(sender As Object, e As System.EventArgs) Handles Окно10Окно10.Disposed
        If DaOrNet(Окно10Окно10.Props.MainForm) Then
            ' Set before Application.Exit so the closing handlers of other windows end the
            ' application instead of cancelling and hiding.
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Decides, for each close request, whether the window is kept open, only hidden, or hidden
    ''' while the application ends.
    ''' </summary>
    Public Sub Окно10Окно10_FormClosingNado(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Окно10Окно10.FormClosing
        ' CancelClose is checked first, so it blocks closing even during an application exit.
        If DaOrNet(Окно10Окно10.Props.CancelClose) Then
            ' The window stays open and visible; neither Hide nor Application.Exit runs.
            e.Cancel = True
        Else
            ' A main window, or any window once isCLOSING is set, hides and ends the application;
            ' other windows cancel the close and only hide, so they can be shown again.
            If UCase(Окно10Окно10.Props.MainForm) = UCase(trans("Да")) Or proj.isCLOSING Then
                Окно10Окно10.Hide()
                ' e.Cancel stays False on this path, so the close itself goes ahead too.
                Application.Exit()
            Else
                e.Cancel = True
                Окно10Окно10.Hide()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as Окно10Окно10_DisposedEnd, tested on this window's own MainForm property.
    ''' </summary>
    Public Sub _Полезные_объекты0_Полезные_объекты0_DisposedEnd(sender As Object, e As System.EventArgs) Handles _Полезные_объекты0_Полезные_объекты0.Disposed
        If DaOrNet(_Полезные_объекты0_Полезные_объекты0.Props.MainForm) Then
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Same decision order as Окно10Окно10_FormClosingNado: CancelClose first, then MainForm or
    ''' isCLOSING, otherwise hide only.
    ''' </summary>
    Public Sub _Полезные_объекты0_Полезные_объекты0_FormClosingNado(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles _Полезные_объекты0_Полезные_объекты0.FormClosing
        If DaOrNet(_Полезные_объекты0_Полезные_объекты0.Props.CancelClose) Then
            e.Cancel = True
        Else
            If UCase(_Полезные_объекты0_Полезные_объекты0.Props.MainForm) = UCase(trans("Да")) Or proj.isCLOSING Then
                _Полезные_объекты0_Полезные_объекты0.Hide()
                Application.Exit()
            Else
                e.Cancel = True
                _Полезные_объекты0_Полезные_объекты0.Hide()
            End If
        End If
    End Sub

    Public Sub Окно10Окно10_Created(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно10Окно10.Created
        ' While RunProj.isINITIALIZATED is True the handler returns before Sobyt is built, so none
        ' of the Создание handling runs.
        If RunProj.isINITIALIZATED Then Return
        ' Sobyt is built from the window's MyObj, the event args and the name "Создание"; the two
        ' handler calls below run between its creation and Zavershit.
        Dim Sobyt = New PropertysSobyt(Окно10Окно10.MyObj, e, Nothing, "Создание")

        Окно10Таблица10_Sizechanged(Окно10Таблица10, Nothing)
        Окно10КнопкаПерейти0_Click(Окно10КнопкаПерейти0, Nothing)
        ' Called only after both direct handler calls have returned.
        Sobyt.Zavershit()
    End Sub

    Public Sub Окно10Текст10_Keydown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Окно10Текст10.KeyDown
        If RunProj.isINITIALIZATED Then Return
        ' The key name is read from Sobyt's parameters under MyZnak & "НАЖАТАЯ КЛАВИША", and both
        ' sides are uppercased, so "Enter" and "ENTER" both match "enter".
        Dim Sobyt = New PropertysSobyt(Окно10Текст10.MyObj, e, Nothing, "Нажатие вниз кнопки")

        ' Enter reuses the Go button's handler, so both paths navigate identically.
        If returnBoolean(UCase(Sobyt.ParamyUp(MyZnak & "НАЖАТАЯ КЛАВИША")) = UCase("enter")) Then
            Окно10КнопкаПерейти0_Click(Окно10КнопкаПерейти0, Nothing)
        End If
        ' Reached for every key, matched or not, so Zavershit always follows the Sobyt built
        ' above.
        Sobyt.Zavershit()
    End Sub

End Module
