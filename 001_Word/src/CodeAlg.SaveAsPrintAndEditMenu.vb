' Click handlers for a window's File and Edit menu items. Each one looks up the objects it works
' on by their full unique name through RunProj.GetObjFromUniqName and calls members on their
' Props. Every handler first returns if RunProj.isINITIALIZATED is true. It then builds a
' PropertysSobyt from the menu item's MyObj, the event args and "Клик", and its last statement
' calls Zavershit on that object. Save As and the two color items follow one pattern: show a
' dialog, read its WasCancel text, and only on "Нет" apply the dialog's value to the text document
' and to one more object that keeps it. Print and preview give the print dialog the document's
' short name before showing it.
Partial Module CodeAlg

    Sub Окно10МенюФайлСохранитьКак0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10МенюФайлСохранитьКак0.Click
        ' Clicks raised while the project is still initializing are ignored, so no dialog opens
        ' and the document is not touched during setup.
        If RunProj.isINITIALIZATED Then Exit Sub
        ' The event wrapper is opened before any work and closed by Zavershit after it, and every
        ' handler below keeps this bracket around its work.
        Dim sIn As New PropertysSobyt(Окно10МенюФайлСохранитьКак0.MyObj, e, , "Клик")
        RunProj.GetObjFromUniqName("Окно1.Окно сохранения1").Props.Showdialog
        ' WasCancel is compared as text, with both sides passed through UCase, so the check
        ' ignores case. Only the text "Нет" counts as a confirmed choice, and any other value
        ' skips both the save and the remembered name.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Окно сохранения1").Props.WasCancel) = UCase("Нет")) Then
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SaveFile(RunProj.GetObjFromUniqName("Окно1.Окно сохранения1").Props.Filename)
            ' The same Filename is read again, so ПамятьТекущийФайл holds exactly the path the
            ' document was just written to.
            RunProj.GetObjFromUniqName("Окно1.ПамятьТекущийФайл").Props.Value = RunProj.GetObjFromUniqName("Окно1.Окно сохранения1").Props.Filename
        End If
        sIn.Zavershit
    End Sub

    Sub Окно10МенюФайлПечать0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10МенюФайлПечать0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim sIn As New PropertysSobyt(Окно10МенюФайлПечать0.MyObj, e, , "Клик")
        ' PrintDocument takes the document's short name, not the "Окно1." unique name used for
        ' lookups. It is set before ShowPrinDialog so the dialog has its target when it opens.
        RunProj.GetObjFromUniqName("Окно1.Окно печати1").Props.PrintDocument = "Текстовый документ1"
        RunProj.GetObjFromUniqName("Окно1.Окно печати1").Props.ShowPrinDialog
        sIn.Zavershit
    End Sub

    Sub Окно10МенюФайлПросмотр0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10МенюФайлПросмотр0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim sIn As New PropertysSobyt(Окно10МенюФайлПросмотр0.MyObj, e, , "Клик")
        ' The binding is set again here, so preview does not depend on the print item having been
        ' used first.
        RunProj.GetObjFromUniqName("Окно1.Окно печати1").Props.PrintDocument = "Текстовый документ1"
        RunProj.GetObjFromUniqName("Окно1.Окно печати1").Props.ShowPrevDialog
        sIn.Zavershit
    End Sub

    Sub Окно10МенюФайлВыход0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10МенюФайлВыход0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim sIn As New PropertysSobyt(Окно10МенюФайлВыход0.MyObj, e, , "Клик")
        End
        sIn.Zavershit
    End Sub

    Sub Окно10МенюПравкаОтменить0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10МенюПравкаОтменить0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim sIn As New PropertysSobyt(Окно10МенюПравкаОтменить0.MyObj, e, , "Клик")
        ' Undo, Redo, Copy, Cut and Paste in the handlers below each forward straight to the
        ' document's Props with no arguments and no checks.
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.Undo
        sIn.Zavershit
    End Sub

    Sub Окно10МенюПравкаПовторить0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10МенюПравкаПовторить0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim sIn As New PropertysSobyt(Окно10МенюПравкаПовторить0.MyObj, e, , "Клик")
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.Redo
        sIn.Zavershit
    End Sub

    Sub Окно10МенюПравкаКопировать0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10МенюПравкаКопировать0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim sIn As New PropertysSobyt(Окно10МенюПравкаКопировать0.MyObj, e, , "Клик")
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.Copy
        sIn.Zavershit
    End Sub

    Sub Окно10МенюПравкаВырезать0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10МенюПравкаВырезать0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim sIn As New PropertysSobyt(Окно10МенюПравкаВырезать0.MyObj, e, , "Клик")
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.Cut
        sIn.Zavershit
    End Sub

    Sub Окно10МенюПравкаВставить0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10МенюПравкаВставить0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim sIn As New PropertysSobyt(Окно10МенюПравкаВставить0.MyObj, e, , "Клик")
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.Paste
        sIn.Zavershit
    End Sub

    Sub Окно10МенюПравкаУдалить0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10МенюПравкаУдалить0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim sIn As New PropertysSobyt(Окно10МенюПравкаУдалить0.MyObj, e, , "Клик")
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectedText = ""
        sIn.Zavershit
    End Sub

    Sub Окно10МенюПравкаЦветТекста0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10МенюПравкаЦветТекста0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim sIn As New PropertysSobyt(Окно10МенюПравкаЦветТекста0.MyObj, e, , "Клик")
        ' The dialog is seeded with the selection's current color, so confirming without a change
        ' writes the same color back.
        RunProj.GetObjFromUniqName("Окно1.Окно цвета1").Props.Dialogcolor = RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionColor
        RunProj.GetObjFromUniqName("Окно1.Окно цвета1").Props.Showdialog
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Окно цвета1").Props.WasCancel) = UCase("Нет")) Then
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionColor = RunProj.GetObjFromUniqName("Окно1.Окно цвета1").Props.Dialogcolor
            ' The chosen color is also copied to ИнструментЦветТекста's Backcolor, so that object
            ' shows the last applied text color.
            RunProj.GetObjFromUniqName("Окно1.ИнструментЦветТекста").Props.Backcolor = RunProj.GetObjFromUniqName("Окно1.Окно цвета1").Props.Dialogcolor
        End If
        sIn.Zavershit
    End Sub

    Sub Окно10МенюПравкаЦветВыделения0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10МенюПравкаЦветВыделения0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim sIn As New PropertysSobyt(Окно10МенюПравкаЦветВыделения0.MyObj, e, , "Клик")
        ' This follows the same flow as the text color item but uses SelectionBackColor, and the
        ' result is mirrored on ИнструментЦветВыделения.
        RunProj.GetObjFromUniqName("Окно1.Окно цвета1").Props.Dialogcolor = RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionBackColor
        RunProj.GetObjFromUniqName("Окно1.Окно цвета1").Props.Showdialog
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Окно цвета1").Props.WasCancel) = UCase("Нет")) Then
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionBackColor = RunProj.GetObjFromUniqName("Окно1.Окно цвета1").Props.Dialogcolor
            RunProj.GetObjFromUniqName("Окно1.ИнструментЦветВыделения").Props.Backcolor = RunProj.GetObjFromUniqName("Окно1.Окно цвета1").Props.Dialogcolor
        End If
        sIn.Zavershit
    End Sub
End Module
