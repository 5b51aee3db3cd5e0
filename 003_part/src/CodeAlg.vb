Partial Module CodeAlg

    Public Sub Окно10Окно10_DisposedEnd(sender As Object, e As System.EventArgs)
        If DaOrNet(Окно10Окно10.Props.MainForm) Then
            ' Set before Application.Exit so the closing handlers of other windows end the
            ' application instead of cancelling and hiding.
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub

    Public Sub Окно10Окно10_FormClosingNado(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        ' CancelClose is checked first, so it blocks closing even during an application exit.
        If DaOrNet(Окно10Окно10.Props.CancelClose) Then
            e.Cancel = True
        Else
            ' A main window, or any window once isCLOSING is set, hides and ends the application;
            ' other windows cancel the close and only hide, so they can be shown again.
            If UCase(Окно10Окно10.Props.MainForm) = UCase(trans("Да")) Or proj.isCLOSING Then
                Окно10Окно10.Hide()
                Application.Exit()
            Else
                e.Cancel = True
                Окно10Окно10.Hide()
            End If
        End If
    End Sub

    Public Sub _Полезные_объекты0_Полезные_объекты0_DisposedEnd(sender As Object, e As System.EventArgs)
        If DaOrNet(_Полезные_объекты0_Полезные_объекты0.Props.MainForm) Then
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub

    Public Sub _Полезные_объекты0_Полезные_объекты0_FormClosingNado(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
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

    Public Sub Окно10Окно10_Created(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If RunProj.isINITIALIZATED Then Return
        Dim _p = New PropertysSobyt(Окно10Окно10.MyObj, e, Nothing, "Создание")

        Окно10Таблица10_Sizechanged(Окно10Таблица10, Nothing)
        Окно10КнопкаПерейти0_Click(Окно10КнопкаПерейти0, Nothing)
        _p.Zavershit()
    End Sub

    Public Sub Окно10Текст10_Keydown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If RunProj.isINITIALIZATED Then Return
        Dim _p = New PropertysSobyt(Окно10Текст10.MyObj, e, Nothing, "Нажатие вниз кнопки")

        ' Enter reuses the Go button's handler, so both paths navigate identically.
        If returnBoolean(UCase(_p.ParamyUp(MyZnak & "НАЖАТАЯ КЛАВИША")) = UCase("enter")) Then
            Окно10КнопкаПерейти0_Click(Окно10КнопкаПерейти0, Nothing)
        End If
        _p.Zavershit()
    End Sub

End Module
