' Handles close and dispose events for the application's windows, and the New, Open and Save items
' of the first window's File menu in a small text editor. Shared state is kept in named objects
' looked up through RunProj.GetObjFromUniqName: the text box, a flag saying whether the document
' changed, and the current file path. Each menu handler returns early while
' RunProj.isINITIALIZATED is set, and otherwise creates a PropertysSobyt for the click, which is
' finished with Zavershit. New and Open first offer to save a changed document by calling the Save
' handler, and Save falls back to the Save As handler when no path is stored.
Imports System.Runtime.Serialization.Formatters.Binary

Imports Kennedy.ManagedHooks

Partial Module CodeAlg

#Region "Окно1.Окно1"
    
    ''' <summary>
    ''' The flag is set before Application.Exit so that the FormClosing handlers below, raised for
    ''' the other open windows, take the exit branch instead of cancelling their close.
    ''' </summary>
    Public Sub Окно10Окно10_DisposedEnd(sender As Object, e As EventArgs) Handles Окно10Окно10.Disposed
        If DaOrNet(Окно10Окно10.Props.MainForm) = True Then
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub
    
    ''' <summary>
    ''' CancelClose is checked first, so such a window stays open even while the application is
    ''' exiting; a main window ends the application, and any other window is only hidden.
    ''' </summary>
    Public Sub Окно10Окно10_FormClosingNado(sender As Object, e As FormClosingEventArgs) Handles Окно10Окно10.FormClosing
        If DaOrNet(Окно10Окно10.Props.CancelClose) Then
            e.Cancel = True
        ElseIf UCase(Окно10Окно10.Props.MainForm) = UCase(trans("Да")) Or proj.isCLOSING Then
            Окно10Окно10.Hide()
            Application.Exit()
        Else
            ' Cancelling and hiding keeps the form object alive, so the window can be shown again
            ' later.
            e.Cancel = True
            Окно10Окно10.Hide()
        End If
    End Sub
#End Region
    
#Region "Окно1.Текстовый документ1"
    
    Public Sub Окно10Текстовый_документ10_LinkClickedNado(sender As Object, e As LinkClickedEventArgs) Handles Окно10Текстовый_документ10.LinkClicked
        ' Links are followed only when InternetLink passes DaOrNet; otherwise the click has no
        ' effect.
        If DaOrNet(Окно10Текстовый_документ10.Props.InternetLink) Then
            Окно10Текстовый_документ10.Props.GoInternetLink(e.LinkText)
        End If
    End Sub
#End Region
    
#Region "Окно2.Окно2"
    
    ''' <summary>
    ''' Same dispose rule as for the first window.
    ''' </summary>
    Public Sub Окно20Окно20_DisposedEnd(sender As Object, e As EventArgs) Handles Окно20Окно20.Disposed
        If DaOrNet(Окно20Окно20.Props.MainForm) = True Then
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub
    
    ''' <summary>
    ''' Same order of checks as the first window's closing handler.
    ''' </summary>
    Public Sub Окно20Окно20_FormClosingNado(sender As Object, e As FormClosingEventArgs) Handles Окно20Окно20.FormClosing
        If DaOrNet(Окно20Окно20.Props.CancelClose) Then
            e.Cancel = True
        ElseIf UCase(Окно20Окно20.Props.MainForm) = UCase(trans("Да")) Or proj.isCLOSING Then
            Окно20Окно20.Hide()
            Application.Exit()
        Else
            e.Cancel = True
            Окно20Окно20.Hide()
        End If
    End Sub
#End Region
    
#Region "_Полезные объекты.Полезные объекты"
    
    ''' <summary>
    ''' Same dispose rule, applied to the useful-objects form.
    ''' </summary>
    Public Sub _Полезные_объекты0_Полезные_объекты0_DisposedEnd(sender As Object, e As EventArgs) Handles _Полезные_объекты0_Полезные_объекты0.Disposed
        If DaOrNet(_Полезные_объекты0_Полезные_объекты0.Props.MainForm) = True Then
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub
    
    ''' <summary>
    ''' Same close rules, so this form is normally hidden rather than destroyed.
    ''' </summary>
    Public Sub _Полезные_объекты0_Полезные_объекты0_FormClosingNado(sender As Object, e As FormClosingEventArgs) Handles _Полезные_объекты0_Полезные_объекты0.FormClosing
        If DaOrNet(_Полезные_объекты0_Полезные_объекты0.Props.CancelClose) Then
            e.Cancel = True
        ElseIf UCase(_Полезные_объекты0_Полезные_объекты0.Props.MainForm) = UCase(trans("Да")) Or proj.isCLOSING Then
            _Полезные_объекты0_Полезные_объекты0.Hide()
            Application.Exit()
        Else
            e.Cancel = True
            _Полезные_объекты0_Полезные_объекты0.Hide()
        End If
    End Sub
#End Region
    
#Region "Окно1.Меню файл.Создать"
    
    Public Sub Окно10МенюФайлСоздать0_Click(sender As Object, e As EventArgs) Handles Окно10МенюФайлСоздать0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim s As PropertysSobyt = New PropertysSobyt(Окно10МенюФайлСоздать0.MyObj, e, Nothing, "Клик")
        ' The prompt appears only when the change flag reads "Да", compared without regard to
        ' case.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.ПамятьФайлИзменяли").Props.Value) = UCase("Да")) Then
            RunProj.GetObjFromUniqName("_Полезные объекты._Показать сообщение").Props.ShowMessage("Документ был изменен. Вы хотите сохранить измения?", "да нет отмена", "вопросительное", "Мини-Word")
            ' Cancel leaves the text, the flag and the path untouched.
            If returnBoolean(UCase(RunProj.GetObjFromUniqName("_Полезные объекты._Показать сообщение").Props.WasCancel) = UCase("Да")) Then
                Exit Sub
            End If
            ' Yes saves through the Save handler, with Nothing as event arguments; No goes
            ' straight on and drops the changes.
            If returnBoolean(UCase(RunProj.GetObjFromUniqName("_Полезные объекты._Показать сообщение").Props.WasYes) = UCase("Да")) Then
                Окно10МенюФайлСохранить0_Click(Окно10МенюФайлСохранить0, Nothing)
            End If
        End If
        ' Clearing the path as well as the text means the next Save goes through Save As.
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.Text = ""
        RunProj.GetObjFromUniqName("Окно1.ПамятьФайлИзменяли").Props.Value = "Нет"
        RunProj.GetObjFromUniqName("Окно1.ПамятьТекущийФайл").Props.Value = ""
        s.Zavershit()
        
    End Sub
#End Region
    
#Region "Окно1.Меню файл.Открыть"
    
    Public Sub Окно10МенюФайлОткрыть0_Click(sender As Object, e As EventArgs) Handles Окно10МенюФайлОткрыть0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim s As PropertysSobyt = New PropertysSobyt(Окно10МенюФайлОткрыть0.MyObj, e, Nothing, "Клик")
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.ПамятьФайлИзменяли").Props.Value) = UCase("Да")) Then
            RunProj.GetObjFromUniqName("_Полезные объекты._Показать сообщение").Props.ShowMessage("Документ был изменен. Вы хотите сохранить измения?", "да нет отмена", "вопросительное", "Мини-Word")
            If returnBoolean(UCase(RunProj.GetObjFromUniqName("_Полезные объекты._Показать сообщение").Props.WasCancel) = UCase("Да")) Then
                Exit Sub
            End If
            If returnBoolean(UCase(RunProj.GetObjFromUniqName("_Полезные объекты._Показать сообщение").Props.WasYes) = UCase("Да")) Then
                Окно10МенюФайлСохранить0_Click(Окно10МенюФайлСохранить0, Nothing)
            End If
        End If
        ' The same save prompt runs before the dialog, so the changes are dealt with before
        ' another file replaces the text.
        RunProj.GetObjFromUniqName("Окно1.Окно открытия1").Props.Showdialog()
        ' A WasCancel of "Нет" means the user picked a file.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Окно открытия1").Props.WasCancel) = UCase("Нет")) Then
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.OpenFile(RunProj.GetObjFromUniqName("Окно1.Окно открытия1").Props.Filename)
            ' The path and the cleared flag are set only after loading, so the opened text starts
            ' as unchanged.
            RunProj.GetObjFromUniqName("Окно1.ПамятьТекущийФайл").Props.Value = RunProj.GetObjFromUniqName("Окно1.Окно открытия1").Props.Filename
            RunProj.GetObjFromUniqName("Окно1.ПамятьФайлИзменяли").Props.Value = "Нет"
        End If
        s.Zavershit()
        
    End Sub
#End Region
    
#Region "Окно1.Меню файл.Сохранить"
    
    Public Sub Окно10МенюФайлСохранить0_Click(sender As Object, e As EventArgs) Handles Окно10МенюФайлСохранить0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim s As PropertysSobyt = New PropertysSobyt(Окно10МенюФайлСохранить0.MyObj, e, Nothing, "Клик")
        ' An empty path, as after New or at first start, sends the save to the Save As handler
        ' instead.
        If returnBoolean(RunProj.GetObjFromUniqName("Окно1.ПамятьТекущийФайл").Props.Value <> "") Then
            ' A known path is overwritten without showing a dialog.
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SaveFile(RunProj.GetObjFromUniqName("Окно1.ПамятьТекущийФайл").Props.Value)
        Else
            Окно10МенюФайлСохранитьКак0_Click(Окно10МенюФайлСохранитьКак0, Nothing)
        End If
        s.Zavershit()
        
    End Sub
#End Region
    
End Module
