' Event handlers for the main window's menus and toolbar in a text editor: they open a font
' dialog, select all text, show and hide a second window, forward toolbar clicks to the matching
' menu handlers, and apply text and highlight colours or toggle bold on the selection. Every
' handler follows the same frame. It returns at once while RunProj.isINITIALIZATED is true.
' Otherwise it builds a PropertysSobyt from the sender's MyObj, the event args and an event name,
' runs its body, and then calls Zavershit on it. Controls are reached by unique string names
' through RunProj.GetObjFromUniqName(...).Props, and yes/no values travel as the strings "Да" and
' "Нет".
Partial Module CodeAlg

    ''' <summary>
    ''' Fills the font window from the document's current selection, shows it, and writes the chosen
    ''' font back only when the dialog was not cancelled.
    ''' </summary>
    Public Sub Окно10МенюПравкаШрифт0_Click(sender As System.Object, e As System.EventArgs) Handles Окно10МенюПравкаШрифт0.Click
        ' While isINITIALIZATED is true the handler returns before Sob is created, so neither the
        ' body nor Zavershit runs.
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        ' Sob is created before the body and Zavershit is called after it. With no Try/Finally
        ' here, an exception in the body leaves Zavershit uncalled.
        Sob = New PropertysSobyt(Окно10МенюПравкаШрифт0.MyObj, e, Nothing, "Клик")
        '---------------------------------------------------------------------------------------
        RunProj.GetObjFromUniqName("Окно1.Окно шрифта1").Props.Fontfamily = RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontFamily
        ' Together with the family line above, these six copies preload the dialog with the
        ' selection's family, bold, italic, underline, strikeout and size. They must all come
        ' before Showdialog, or the dialog opens with the values left from its previous use.
        RunProj.GetObjFromUniqName("Окно1.Окно шрифта1").Props.Fontbold = RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontBold
        RunProj.GetObjFromUniqName("Окно1.Окно шрифта1").Props.Fontitalic = RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontItalic
        RunProj.GetObjFromUniqName("Окно1.Окно шрифта1").Props.Fontunderline = RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontUnderline
        RunProj.GetObjFromUniqName("Окно1.Окно шрифта1").Props.Fontstrikeout = RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontStrikeout
        RunProj.GetObjFromUniqName("Окно1.Окно шрифта1").Props.Fontsize = RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontSize
        ' Showdialog is the modal call. The lines after it read the values the user left in the
        ' font window.
        RunProj.GetObjFromUniqName("Окно1.Окно шрифта1").Props.Showdialog()
        ' WasCancel is upper-cased on both sides, so "нет", "Нет" and "НЕТ" all match. Only that
        ' match applies the changes. "Да", or any other value, leaves the selection as it was.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Окно шрифта1").Props.WasCancel) = UCase("Нет")) Then
            ' The write-back mirrors the six properties loaded before the dialog. Any attribute
            ' added to one list needs adding to the other, or it would be shown but never applied,
            ' or applied without being shown.
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontFamily = RunProj.GetObjFromUniqName("Окно1.Окно шрифта1").Props.Fontfamily
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontBold = RunProj.GetObjFromUniqName("Окно1.Окно шрифта1").Props.Fontbold
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontItalic = RunProj.GetObjFromUniqName("Окно1.Окно шрифта1").Props.Fontitalic
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontUnderline = RunProj.GetObjFromUniqName("Окно1.Окно шрифта1").Props.Fontunderline
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontStrikeout = RunProj.GetObjFromUniqName("Окно1.Окно шрифта1").Props.Fontstrikeout
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontSize = RunProj.GetObjFromUniqName("Окно1.Окно шрифта1").Props.Fontsize
        End If
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' The whole body is a single SelectAll call on the text document's Props. It uses the same
    ''' isINITIALIZATED guard and Sob frame as the other handlers.
    ''' </summary>
    Public Sub Окно10МенюПравкаВыделитьВсё0_Click(sender As System.Object, e As System.EventArgs) Handles Окно10МенюПравкаВыделитьВсё0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10МенюПравкаВыделитьВсё0.MyObj, e, Nothing, "Клик")
        '---------------------------------------------------------------------------------------
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectAll()
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' Show on "Окно2.Окно2" opens the window. The Кнопка1 handler below closes it by setting
    ''' Visible to "Нет", so the two handlers form the open and close pair for that window.
    ''' </summary>
    Public Sub Окно10МенюПомощьОПрограмме0_Click(sender As System.Object, e As System.EventArgs) Handles Окно10МенюПомощьОПрограмме0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10МенюПомощьОПрограмме0.MyObj, e, Nothing, "Клик")
        '---------------------------------------------------------------------------------------
        RunProj.GetObjFromUniqName("Окно2.Окно2").Props.Show()
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' Кнопка1 closes the «О программе» window, which only hides it.
    ''' </summary>
    Public Sub Окно20Кнопка10_Click(sender As System.Object, e As System.EventArgs) Handles Окно20Кнопка10.Click
        ' The event name passed to PropertysSobyt is "Клик", the same as for every other Click
        ' handler in this module.
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно20Кнопка10.MyObj, e, Nothing, "Клик")
        '---------------------------------------------------------------------------------------
        RunProj.GetObjFromUniqName("Окно2.Окно2").Props.Visible = "Нет"
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' Forwards to the File &gt; Create menu handler, passing that menu item as sender and Nothing
    ''' as e. Any code there that reads e sees Nothing. The forwarded handler runs between this
    ''' handler's own Sob creation and its Zavershit.
    ''' </summary>
    Public Sub Окно10ИнструментСоздать0_Click(sender As System.Object, e As System.EventArgs) Handles Окно10ИнструментСоздать0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10ИнструментСоздать0.MyObj, e, Nothing, "Клик")
        '---------------------------------------------------------------------------------------
        Окно10МенюФайлСоздать0_Click(Окно10МенюФайлСоздать0, Nothing)
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' Forwards to the File &gt; Open menu handler with the menu item as sender and Nothing as e.
    ''' The opening logic therefore lives in one place for both the menu and the toolbar.
    ''' </summary>
    Public Sub Окно10ИнструментОткрыть0_Click(sender As System.Object, e As System.EventArgs) Handles Окно10ИнструментОткрыть0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10ИнструментОткрыть0.MyObj, e, Nothing, "Клик")
        '---------------------------------------------------------------------------------------
        Окно10МенюФайлОткрыть0_Click(Окно10МенюФайлОткрыть0, Nothing)
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' Forwards to the File &gt; Save menu handler the same way, so the toolbar and the menu save
    ''' through identical code.
    ''' </summary>
    Public Sub Окно10ИнструментСохранить0_Click(sender As System.Object, e As System.EventArgs) Handles Окно10ИнструментСохранить0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10ИнструментСохранить0.MyObj, e, Nothing, "Клик")
        '---------------------------------------------------------------------------------------
        Окно10МенюФайлСохранить0_Click(Окно10МенюФайлСохранить0, Nothing)
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' Forwards to Edit &gt; Undo. Any change to undo behaviour belongs in the menu handler, which
    ''' both entry points share.
    ''' </summary>
    Public Sub Окно10ИнструментОтменить0_Click(sender As System.Object, e As System.EventArgs) Handles Окно10ИнструментОтменить0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10ИнструментОтменить0.MyObj, e, Nothing, "Клик")
        '---------------------------------------------------------------------------------------
        Окно10МенюПравкаОтменить0_Click(Окно10МенюПравкаОтменить0, Nothing)
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' Forwards to Edit &gt; Redo with Nothing as e, like the other toolbar forwarders.
    ''' </summary>
    Public Sub Окно10ИнструментПовторить0_Click(sender As System.Object, e As System.EventArgs) Handles Окно10ИнструментПовторить0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10ИнструментПовторить0.MyObj, e, Nothing, "Клик")
        '---------------------------------------------------------------------------------------
        Окно10МенюПравкаПовторить0_Click(Окно10МенюПравкаПовторить0, Nothing)
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' A click on the main part of the text-colour button applies that button's own Backcolor to
    ''' the selection. Whatever colour the item currently carries is the one used, and nothing in
    ''' this handler changes it.
    ''' </summary>
    Public Sub Окно10ИнструментЦветТекста0_Click(sender As System.Object, e As System.EventArgs) Handles Окно10ИнструментЦветТекста0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10ИнструментЦветТекста0.MyObj, e, Nothing, "Клик")
        '---------------------------------------------------------------------------------------
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionColor = RunProj.GetObjFromUniqName("Окно1.ИнструментЦветТекста").Props.Backcolor
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' On mouse-up the ИнструментЦветТекста2 item is hidden again with "Нет". This undoes the "Да"
    ''' set in DropDownOpening, so the item is visible only from the drop-down opening until the
    ''' mouse button is released.
    ''' </summary>
    Public Sub Окно10ИнструментЦветТекста0_Mouseup(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Окно10ИнструментЦветТекста0.MouseUp
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10ИнструментЦветТекста0.MyObj, e, Nothing, "Отжатие кнопки мыши")
        '---------------------------------------------------------------------------------------
        RunProj.GetObjFromUniqName("Окно1.ИнструментЦветТекста2").Props.Visible = "Нет"
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' Opening the drop-down makes ИнструментЦветТекста2 visible with "Да". The MouseUp handler
    ''' above hides it again.
    ''' </summary>
    Public Sub Окно10ИнструментЦветТекста0_Dropdownopening(sender As System.Object, e As System.EventArgs) Handles Окно10ИнструментЦветТекста0.DropDownOpening
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10ИнструментЦветТекста0.MyObj, e, Nothing, "Вложенное меню открывается")
        '---------------------------------------------------------------------------------------
        RunProj.GetObjFromUniqName("Окно1.ИнструментЦветТекста2").Props.Visible = "Да"
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' The drop-down item forwards to the Edit &gt; Text colour menu handler with Nothing as e, so
    ''' choosing a colour goes through the same path as the menu.
    ''' </summary>
    Public Sub Окно10ИнструментЦветТекста20_Click(sender As System.Object, e As System.EventArgs) Handles Окно10ИнструментЦветТекста20.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10ИнструментЦветТекста20.MyObj, e, Nothing, "Клик")
        '---------------------------------------------------------------------------------------
        Окно10МенюПравкаЦветТекста0_Click(Окно10МенюПравкаЦветТекста0, Nothing)
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' Highlight counterpart of the text-colour click. It copies the button's Backcolor into
    ''' SelectionBackColor rather than SelectionColor.
    ''' </summary>
    Public Sub Окно10ИнструментЦветВыделения0_Click(sender As System.Object, e As System.EventArgs) Handles Окно10ИнструментЦветВыделения0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10ИнструментЦветВыделения0.MyObj, e, Nothing, "Клик")
        '---------------------------------------------------------------------------------------
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionBackColor = RunProj.GetObjFromUniqName("Окно1.ИнструментЦветВыделения").Props.Backcolor
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' Hides ИнструментЦветВыделения2 on mouse-up, pairing with the "Да" set when the highlight
    ''' drop-down opens.
    ''' </summary>
    Public Sub Окно10ИнструментЦветВыделения0_Mouseup(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Окно10ИнструментЦветВыделения0.MouseUp
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10ИнструментЦветВыделения0.MyObj, e, Nothing, "Отжатие кнопки мыши")
        '---------------------------------------------------------------------------------------
        RunProj.GetObjFromUniqName("Окно1.ИнструментЦветВыделения2").Props.Visible = "Нет"
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' Shows ИнструментЦветВыделения2 while the highlight drop-down opens. The MouseUp handler sets
    ''' it back to "Нет".
    ''' </summary>
    Public Sub Окно10ИнструментЦветВыделения0_Dropdownopening(sender As System.Object, e As System.EventArgs) Handles Окно10ИнструментЦветВыделения0.DropDownOpening
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10ИнструментЦветВыделения0.MyObj, e, Nothing, "Вложенное меню открывается")
        '---------------------------------------------------------------------------------------
        RunProj.GetObjFromUniqName("Окно1.ИнструментЦветВыделения2").Props.Visible = "Да"
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' Forwards to the Edit &gt; Highlight colour menu handler with Nothing as e, mirroring the
    ''' text-colour drop-down item.
    ''' </summary>
    Public Sub Окно10ИнструментЦветВыделения20_Click(sender As System.Object, e As System.EventArgs) Handles Окно10ИнструментЦветВыделения20.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10ИнструментЦветВыделения20.MyObj, e, Nothing, "Клик")
        '---------------------------------------------------------------------------------------
        Окно10МенюПравкаЦветВыделения0_Click(Окно10МенюПравкаЦветВыделения0, Nothing)
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub

    ''' <summary>
    ''' Toggles bold on the selection using a case-insensitive test against "Нет". For example,
    ''' "нет" upper-cases to "НЕТ", matches, and bold is set to "Да". A value of "Да", or any other
    ''' string, falls to the Else branch and turns bold off.
    ''' </summary>
    Public Sub Окно10ИнструментЖирный0_Click(sender As System.Object, e As System.EventArgs) Handles Окно10ИнструментЖирный0.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sob As PropertysSobyt
        Sob = New PropertysSobyt(Окно10ИнструментЖирный0.MyObj, e, Nothing, "Клик")
        '---------------------------------------------------------------------------------------
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontBold) = UCase("Нет")) Then
            ' Only a value equal to "Нет", ignoring case, reaches this branch.
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontBold = "Да"
        Else
            ' This branch is the fallback for every value other than "Нет", not only "Да", so an
            ' unexpected value also ends as "Нет".
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontBold = "Нет"
        End If
        '---------------------------------------------------------------------------------------

        Sob.Zavershit()
    End Sub
End Module
