' Drives a media player from toolbar and button events: resizing, play and pause, stop, seeking,
' opening a file, repainting and lowering the volume. Each handler returns early during
' initialization, wraps the event in a PropertysSobyt and calls Zavershit last. Between those
' steps it reads and writes project objects found by unique name through peremens.RunProj. The
' handlers share state only through those objects. ПамятьПеремещения marks a drag in progress, and
' the ИнструментПлей image records whether playback is running.
Partial Module CodeAlg

Public Sub Окно10ПанельЮВ0_Mousemove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Окно10ПанельЮВ0.MouseMove
    ' Every handler returns at once while isINITIALIZATED is true, before sobyt is created, so
    ' Zavershit is not called on that path.
    If peremens.RunProj.isINITIALIZATED Then Return
    Dim sobyt As New PropertysSobyt(Окно10ПанельЮВ0.MyObj, e, Nothing, "Движение курсора")
    ' Resizing happens only while ПамятьПеремещения holds "Нажали", compared case-insensitively
    ' through UCase; otherwise the move only closes the event.
    If peremens.returnBoolean(UCase(peremens.RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещения").Props.Value) = UCase("Нажали")) Then
        ' Width changes by the cursor's X distance from the stored start point ПамятьПеремещенияX:
        ' width 400, cursor X 520 and stored X 500 give 420, and a cursor left of the start
        ' shrinks it. Height works the same way with Y.
        peremens.RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Width = peremens.ToDouble(peremens.RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Width) + (sobyt.ParamyUp(peremens.MyZnak & "МЫШЬ X") - peremens.RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещенияX").Props.Value)
        peremens.RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Height = peremens.ToDouble(peremens.RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Height) + (sobyt.ParamyUp(peremens.MyZnak & "МЫШЬ Y") - peremens.RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещенияY").Props.Value)
        ' Окно2 is then sized to match Панель 2 of Окно1, so the player window follows the panel
        ' after each resize step.
        peremens.RunProj.GetObjFromUniqName("Окно2.Окно2").Props.Width = peremens.RunProj.GetObjFromUniqName("Окно1.Панель 2").Props.Width
        peremens.RunProj.GetObjFromUniqName("Окно2.Окно2").Props.Height = peremens.RunProj.GetObjFromUniqName("Окно1.Панель 2").Props.Height
    End If
    sobyt.Zavershit()
End Sub

Public Sub Окно10ИнструментСтоп0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментСтоп0.Click
    If peremens.RunProj.isINITIALIZATED Then Return
    Dim sobyt As New PropertysSobyt(Окно10ИнструментСтоп0.MyObj, e, Nothing, "Клик")
    peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.Стопвидео()
    sobyt.Zavershit()
End Sub

Public Sub Окно10ИнструментПлей0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментПлей0.Click
    If peremens.RunProj.isINITIALIZATED Then Return
    Dim sobyt As New PropertysSobyt(Окно10ИнструментПлей0.MyObj, e, Nothing, "Клик")
    ' The button image doubles as the play state. With Play.png, this branch starts playback and
    ' switches the icon to Pause. Any other image pauses and restores Play.png.
    If peremens.returnBoolean(UCase(peremens.RunProj.GetObjFromUniqName("Окно1.ИнструментПлей").Props.Image) = UCase("Медиа\Play.png")) Then
        peremens.RunProj.GetObjFromUniqName("Окно1.ИнструментПлей").Props.Image = "Медиа\Pause.png"
        peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.PlayMovie()
        ' The label shows the playing file's name and is set only when playback starts.
        peremens.RunProj.GetObjFromUniqName("Окно1.Надпись1").Props.Text = peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.Filenameplayed
    Else
        peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.PauseMovie()
        peremens.RunProj.GetObjFromUniqName("Окно1.ИнструментПлей").Props.Image = "Медиа\Play.png"
    End If
    sobyt.Zavershit()
End Sub

Public Sub Окно10ИнструментЛево0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментЛево0.Click
    If peremens.RunProj.isINITIALIZATED Then Return
    Dim sobyt As New PropertysSobyt(Окно10ИнструментЛево0.MyObj, e, Nothing, "Клик")
    ' Rewinds 2500 position units, clamped at zero: position 3000 becomes 500, while 1000 becomes
    ' 0.
    If peremens.returnBoolean(peremens.ToDouble(peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.PlayPosition) > 2500) Then
        peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.PlayPosition = peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.PlayPosition - 2500
    Else
        peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.PlayPosition = 0
    End If
    sobyt.Zavershit()
End Sub

Public Sub Окно10ИнструментПраво0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Окно10ИнструментПраво0.Click
    If peremens.RunProj.isINITIALIZATED Then Return
    Dim sobyt As New PropertysSobyt(Окно10ИнструментПраво0.MyObj, e, Nothing, "Клик")
    ' Forward seek is clamped at TotalPosition: with a total of 10000, position 9000 plus 2500 is
    ' not below it, so the position becomes 10000.
    If peremens.returnBoolean(peremens.ToDouble(peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.PlayPosition) + 2500 < peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.TotalPosition) Then
        peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.PlayPosition = peremens.ToDouble(peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.PlayPosition) + 2500
    Else
        peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.PlayPosition = peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.TotalPosition
    End If
    sobyt.Zavershit()
End Sub

Public Sub Окно10КнопкаФайл0_Mousedown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Окно10КнопкаФайл0.MouseDown
    If peremens.RunProj.isINITIALIZATED Then Return
    Dim sobyt As New PropertysSobyt(Окно10КнопкаФайл0.MyObj, e, Nothing, "Нажатие кнопки мыши")
    peremens.RunProj.GetObjFromUniqName("Окно1.Окно открытия1").Props.Showdialog()
    If peremens.returnBoolean(UCase(peremens.RunProj.GetObjFromUniqName("Окно1.Окно открытия1").Props.WasCancel) = UCase("Нет")) Then
        peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.Filenameplayed = peremens.RunProj.GetObjFromUniqName("Окно1.Окно открытия1").Props.Filename
        ' Resetting the image to Play.png sends the play handler called next into its start
        ' branch, so a newly chosen file begins playing even if the previous one was running.
        peremens.RunProj.GetObjFromUniqName("Окно1.ИнструментПлей").Props.Image = "Медиа\Play.png"
        Окно10ИнструментПлей0_Click(Окно10ИнструментПлей0, Nothing)
    End If
    sobyt.Zavershit()
End Sub

Public Sub Окно10КнопкаФайл0_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Окно10КнопкаФайл0.Paint
    If peremens.RunProj.isINITIALIZATED Then Return
    Dim sobyt As New PropertysSobyt(Окно10КнопкаФайл0.MyObj, e, Nothing, "Прорисовка")
    ' While a drag is marked by "Нажали" (compared exactly here, without UCase), a repaint leaves
    ' Окно2 untouched.
    If peremens.returnBoolean(peremens.RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещения").Props.Value <> "Нажали") Then
        peremens.RunProj.GetObjFromUniqName("Окно2.Окно2").Props.Visible = "Да"
        ' Setting TopMost to Да and straight back to Нет lifts Окно2 in front of other windows
        ' without keeping it pinned on top.
        peremens.RunProj.GetObjFromUniqName("Окно2.Окно2").Props.TopMost = "Да"
        peremens.RunProj.GetObjFromUniqName("Окно2.Окно2").Props.TopMost = "Нет"
    End If
    sobyt.Zavershit()
End Sub

Public Sub Окно10КнопкаТише0_Mousedown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Окно10КнопкаТише0.MouseDown
    If peremens.RunProj.isINITIALIZATED Then Return
    Dim sobyt As New PropertysSobyt(Окно10КнопкаТише0.MyObj, e, Nothing, "Нажатие кнопки мыши")
    ' Lowers the volume by 100, clamped at zero: 150 becomes 50, while exactly 100 is not above
    ' 100 and becomes 0.
    If peremens.returnBoolean(peremens.ToDouble(peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.Volume) > 100) Then
        peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.Volume = peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.Volume - 100
    Else
        peremens.RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.Volume = 0
    End If
    peremens.RunProj.GetObjFromUniqName("Окно1.КнопкаФайл").Props.Focus()
    sobyt.Zavershit()
End Sub

End Module
