' Event handlers for the toolbar of window Окно1 that change the formatting of the
' "Окно1.Текстовый документ1" control by writing string values to its Props, looked up by unique
' name through RunProj.GetObjFromUniqName. Every handler returns at once while
' RunProj.isINITIALIZATED is set; otherwise it creates a PropertysSobyt for its own control, event
' args and an event name, does its work, and calls Zavershit before returning. The nine size items
' do not set the font themselves: each copies its own text into the size box
' "Окно1.ИнструментРазмер" and then calls the size box's Click handler, which applies that text.
' The size list "Окно1.ИнструментРазмеры[Все]" is shown when the size drop-down opens and hidden
' on mouse-up, and any text change in the document sets the value of "Окно1.ПамятьФайлИзменяли" to
' "Да".
Partial Module CodeAlg

    ''' <summary>
    ''' Toggles italic on the document's selection, working entirely with the "Да"/"Нет" strings
    ''' that Props uses for booleans rather than with Boolean values.
    ''' </summary>
    Public Sub Окно10ИнструментКурсив0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментКурсив0.Click
        ' While RunProj.isINITIALIZATED is true, events raised as controls are set up run none of
        ' this handler's logic; every handler in this module starts with the same guard.
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        ' The PropertysSobyt created here is paired with the Zavershit call at the end of the
        ' handler, and every other handler follows the same pattern.
        Dim rngPS As New PropertysSobyt(Окно10ИнструментКурсив0.MyObj, e, Nothing, "Клик")
        ' Both sides go through UCase, so the match ignores case: "нет" and "НЕТ" both become
        ' "НЕТ" and switch italic on. Any other value makes the else branch run and sets "Нет".
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontItalic) = UCase("Нет")) Then
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontItalic = "Да"
        Else
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontItalic = "Нет"
        End If

        rngPS.Zavershit()

    End Sub

    ''' <summary>
    ''' Toggles underline with the same case-insensitive "Нет" test as the italic handler, so any
    ''' value other than some casing of "Нет" ends as "Нет".
    ''' </summary>
    Public Sub Окно10ИнструментПодчеркнутый0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментПодчеркнутый0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментПодчеркнутый0.MyObj, e, Nothing, "Клик")
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontUnderline) = UCase("Нет")) Then
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontUnderline = "Да"
        Else
            RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontUnderline = "Нет"
        End If
        rngPS.Zavershit()

    End Sub

    ''' <summary>
    ''' Applies the size box text to the selection as is, with no conversion or range check shown
    ''' here. The size list items also call this handler with e as Nothing, so the PropertysSobyt
    ''' below can receive a null args object.
    ''' </summary>
    Public Sub Окно10ИнструментРазмер0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментРазмер0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментРазмер0.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionFontSize = RunProj.GetObjFromUniqName("Окно1.ИнструментРазмер").Props.Text
        rngPS.Zavershit()

    End Sub

    ''' <summary>
    ''' On mouse-up over the size box, hides the size list again by setting Visible to "Нет".
    ''' </summary>
    Public Sub Окно10ИнструментРазмер0_Mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Окно10ИнструментРазмер0.MouseUp
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментРазмер0.MyObj, e, Nothing, "Отжатие кнопки мыши")
        RunProj.GetObjFromUniqName("Окно1.ИнструментРазмеры[Все]").Props.Visible = "Нет"
        rngPS.Zavershit()

    End Sub

    ''' <summary>
    ''' Shows the size list with Visible set to "Да" as the size box's drop-down opens, which is the
    ''' opposite of the mouse-up handler.
    ''' </summary>
    Public Sub Окно10ИнструментРазмер0_Dropdownopening(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментРазмер0.DropDownOpening
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментРазмер0.MyObj, e, Nothing, "Вложенное меню открывается")
        RunProj.GetObjFromUniqName("Окно1.ИнструментРазмеры[Все]").Props.Visible = "Да"
        rngPS.Zavershit()

    End Sub

    ''' <summary>
    ''' Size list item 1. Its text is written into the size box first and the size box Click handler
    ''' runs second, because that handler reads the box text. For example, an item with text "14"
    ''' gives box text "14" and then SelectionFontSize "14".
    ''' </summary>
    Public Sub Окно10ИнструментРазмеры1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментРазмеры1.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментРазмеры1.MyObj, e, Nothing, "Клик")
        ' rngPS.MyObj.obj is the clicked item's own object. The nested Click call then creates and
        ' finishes its own PropertysSobyt before this handler's Zavershit runs.
        RunProj.GetObjFromUniqName("Окно1.ИнструментРазмер").Props.Text = rngPS.MyObj.obj.Props.Text
        Окно10ИнструментРазмер0_Click(Окно10ИнструментРазмер0, Nothing)
        rngPS.Zavershit()

    End Sub

    ''' <summary>
    ''' Size list item 2 works the same way as item 1 and differs only in the control it handles.
    ''' </summary>
    Public Sub Окно10ИнструментРазмеры2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментРазмеры2.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментРазмеры2.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Окно1.ИнструментРазмер").Props.Text = rngPS.MyObj.obj.Props.Text
        Окно10ИнструментРазмер0_Click(Окно10ИнструментРазмер0, Nothing)
        rngPS.Zavershit()

    End Sub

    ''' <summary>
    ''' Size list items 3 through 9 repeat item 1's two steps. A change to how sizes are applied
    ''' belongs in the size box Click handler, not in these handlers.
    ''' </summary>
    Public Sub Окно10ИнструментРазмеры3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментРазмеры3.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментРазмеры3.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Окно1.ИнструментРазмер").Props.Text = rngPS.MyObj.obj.Props.Text
        Окно10ИнструментРазмер0_Click(Окно10ИнструментРазмер0, Nothing)
        rngPS.Zavershit()

    End Sub

    Public Sub Окно10ИнструментРазмеры4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментРазмеры4.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментРазмеры4.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Окно1.ИнструментРазмер").Props.Text = rngPS.MyObj.obj.Props.Text
        Окно10ИнструментРазмер0_Click(Окно10ИнструментРазмер0, Nothing)
        rngPS.Zavershit()

    End Sub

    Public Sub Окно10ИнструментРазмеры5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментРазмеры5.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментРазмеры5.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Окно1.ИнструментРазмер").Props.Text = rngPS.MyObj.obj.Props.Text
        Окно10ИнструментРазмер0_Click(Окно10ИнструментРазмер0, Nothing)
        rngPS.Zavershit()

    End Sub

    Public Sub Окно10ИнструментРазмеры6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментРазмеры6.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментРазмеры6.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Окно1.ИнструментРазмер").Props.Text = rngPS.MyObj.obj.Props.Text
        Окно10ИнструментРазмер0_Click(Окно10ИнструментРазмер0, Nothing)
        rngPS.Zavershit()

    End Sub

    Public Sub Окно10ИнструментРазмеры7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментРазмеры7.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментРазмеры7.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Окно1.ИнструментРазмер").Props.Text = rngPS.MyObj.obj.Props.Text
        Окно10ИнструментРазмер0_Click(Окно10ИнструментРазмер0, Nothing)
        rngPS.Zavershit()

    End Sub

    Public Sub Окно10ИнструментРазмеры8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментРазмеры8.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментРазмеры8.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Окно1.ИнструментРазмер").Props.Text = rngPS.MyObj.obj.Props.Text
        Окно10ИнструментРазмер0_Click(Окно10ИнструментРазмер0, Nothing)
        rngPS.Zavershit()

    End Sub

    ''' <summary>
    ''' Size list item 9 is the last of the size entries and uses the same copy-then-apply order as
    ''' the other eight.
    ''' </summary>
    Public Sub Окно10ИнструментРазмеры9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментРазмеры9.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментРазмеры9.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Окно1.ИнструментРазмер").Props.Text = rngPS.MyObj.obj.Props.Text
        Окно10ИнструментРазмер0_Click(Окно10ИнструментРазмер0, Nothing)
        rngPS.Zavershit()

    End Sub

    Public Sub Окно10ИнструментСдвигПраво0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментСдвигПраво0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментСдвигПраво0.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionIndent = (ToDouble(RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionIndent) + 5)
        rngPS.Zavershit()

    End Sub

    Public Sub Окно10ИнструментСдвигЛево0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментСдвигЛево0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментСдвигЛево0.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionIndent = (RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionIndent - 5)
        rngPS.Zavershit()

    End Sub

    Public Sub Окно10ИнструментТекстСлева0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментТекстСлева0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментТекстСлева0.MyObj, e, Nothing, "Клик")
        ' Alignment is passed to Props as one of three strings: "слева", "центр" or "справа", one
        ' string per alignment button.
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionAlignment = "слева"
        rngPS.Zavershit()

    End Sub

    Public Sub Окно10ИнструментТекстЦентр0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментТекстЦентр0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментТекстЦентр0.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionAlignment = "центр"
        rngPS.Zavershit()

    End Sub

    Public Sub Окно10ИнструментТекстСправа0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментТекстСправа0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10ИнструментТекстСправа0.MyObj, e, Nothing, "Клик")
        RunProj.GetObjFromUniqName("Окно1.Текстовый документ1").Props.SelectionAlignment = "справа"
        rngPS.Zavershit()

    End Sub

    ''' <summary>
    ''' Any text change in the document sets the value of "Окно1.ПамятьФайлИзменяли" to "Да".
    ''' Nothing in this module sets it back to "Нет".
    ''' </summary>
    Public Sub Окно10Текстовый_документ10_Textchanged(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10Текстовый_документ10.TextChanged
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        Dim rngPS As New PropertysSobyt(Окно10Текстовый_документ10.MyObj, e, Nothing, "Изменение текста")
        RunProj.GetObjFromUniqName("Окно1.ПамятьФайлИзменяли").Props.Value = "Да"
        rngPS.Zavershit()

    End Sub

End Module
