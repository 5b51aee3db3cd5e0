' Handles window lifecycle and window dragging for a generated UI. The Disposed and FormClosing
' handlers for three forms choose between ending the whole application and only hiding the form,
' using each form's MainForm and CancelClose properties and the shared proj.isCLOSING flag. The
' label and panel mouse handlers on Окно1 drag it through shared objects. MouseDown stores the
' press point in ПамятьПеремещенияX/Y and marks ПамятьПеремещения as "Нажали". MouseMove shifts
' the window while that mark is set, and MouseUp or MouseEnter clears it and restarts Секундомер1.
Imports System.Drawing.Drawing2D
Imports System.Media

Partial Module CodeAlg
    ''' <summary>
    ''' When MainForm passes DaOrNet, disposing this form sets proj.isCLOSING before exiting, so
    ''' every other form's FormClosing handler takes the exit branch instead of cancelling.
    ''' </summary>
    Public Sub Окно10Окно10_DisposedEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно10Окно10.Disposed
        If DaOrNet(Окно10Окно10.Props.MainForm) Then
            proj.isCLOSING = True
            System.Windows.Forms.Application.Exit()
        End If
    End Sub
    ''' <summary>
    ''' Closing a non-main form only hides it, so it can be shown again later. CancelClose takes
    ''' priority over everything else and blocks the close outright.
    ''' </summary>
    Public Sub Окно10Окно10_FormClosingNado(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Окно10Окно10.FormClosing
        If DaOrNet(Окно10Окно10.Props.CancelClose) Then
            e.Cancel = True
        Else
            ' MainForm is compared case-insensitively with the result of trans. Once Disposed has
            ' set proj.isCLOSING during shutdown, any form will close. Because Or does not
            ' short-circuit, both sides are always evaluated.
            If UCase(Окно10Окно10.Props.MainForm) = UCase(trans("Да", False, False, False)) Or proj.isCLOSING Then
                Окно10Окно10.Hide()
                System.Windows.Forms.Application.Exit()
            Else
                ' Cancelling before Hide keeps the form object alive. Without the cancel, the form
                ' would be disposed and its Disposed handler would run.
                e.Cancel = True
                Окно10Окно10.Hide()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each tick adds one to IntervalCount, so it counts elapsed intervals since the counter was
    ''' last reset elsewhere.
    ''' </summary>
    Public Sub Окно10Секундомер10_TickNado(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Секундомер10.Tick
        Окно10Секундомер10.Props.IntervalCount += 1
    End Sub
    ''' <summary>
    ''' Same rule as Окно10Окно10_DisposedEnd, applied to Окно20.
    ''' </summary>
    Public Sub Окно20Окно20_DisposedEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно20Окно20.Disposed
        If DaOrNet(Окно20Окно20.Props.MainForm) Then
            proj.isCLOSING = True
            System.Windows.Forms.Application.Exit()
        End If
    End Sub
    ''' <summary>
    ''' Same close policy as Окно10: cancel if CancelClose is set, exit if this is the main form or
    ''' shutdown has begun, otherwise hide.
    ''' </summary>
    Public Sub Окно20Окно20_FormClosingNado(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Окно20Окно20.FormClosing
        If DaOrNet(Окно20Окно20.Props.CancelClose) Then
            e.Cancel = True
        Else
            If UCase(Окно20Окно20.Props.MainForm) = UCase(trans("Да", False, False, False)) Or proj.isCLOSING Then
                Окно20Окно20.Hide()
                System.Windows.Forms.Application.Exit()
            Else
                e.Cancel = True
                Окно20Окно20.Hide()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Refreshing on every resize keeps the media control's drawing in step with its new size.
    ''' </summary>
    Public Sub Окно20Медиа10_SizeChangedNado(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно20Медиа10.SizeChanged
        Окно20Медиа10.Props.Refresh()
    End Sub
    ''' <summary>
    ''' Same main-form shutdown rule, applied to the helper-objects form.
    ''' </summary>
    Public Sub _Полезные_объекты0_Полезные_объекты0_DisposedEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Полезные_объекты0_Полезные_объекты0.Disposed
        If DaOrNet(_Полезные_объекты0_Полезные_объекты0.Props.MainForm) Then
            proj.isCLOSING = True
            System.Windows.Forms.Application.Exit()
        End If
    End Sub
    ''' <summary>
    ''' Same close-or-hide policy as the other two forms.
    ''' </summary>
    Public Sub _Полезные_объекты0_Полезные_объекты0_FormClosingNado(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles _Полезные_объекты0_Полезные_объекты0.FormClosing
        If DaOrNet(_Полезные_объекты0_Полезные_объекты0.Props.CancelClose) Then
            e.Cancel = True
        Else
            If UCase(_Полезные_объекты0_Полезные_объекты0.Props.MainForm) = UCase(trans("Да", False, False, False)) Or proj.isCLOSING Then
                _Полезные_объекты0_Полезные_объекты0.Hide()
                System.Windows.Forms.Application.Exit()
            Else
                e.Cancel = True
                _Полезные_объекты0_Полезные_объекты0.Hide()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Releasing the button ends the drag by clearing the "Нажали" mark, so later MouseMove events
    ''' leave the window in place.
    ''' </summary>
    Public Sub Окно10Надпись10_Mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Окно10Надпись10.MouseUp
        ' Events are ignored while RunProj.isINITIALIZATED is set. Every path past this point must
        ' reach sobyt.Zavershit, so add no early exit after sobyt is created.
        If RunProj.isINITIALIZATED Then : Exit Sub : End If
        Dim sobyt As New PropertysSobyt(Окно10Надпись10.MyObj, e, Nothing, "Отжатие кнопки мыши")

        RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещения").Props.Value = ""
        ' Секундомер1 is stopped on MouseDown and restarted here, so it runs only while no drag is
        ' in progress.
        RunProj.GetObjFromUniqName("Окно1.Секундомер1").Props.Start()

        sobyt.Zavershit()
    End Sub

    ''' <summary>
    ''' Entering the label also clears the drag mark. A drag therefore resumes only after a fresh
    ''' MouseDown.
    ''' </summary>
    Public Sub Окно10Надпись10_Mouseenter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Надпись10.MouseEnter
        If RunProj.isINITIALIZATED Then : Exit Sub : End If
        Dim sobyt As New PropertysSobyt(Окно10Надпись10.MyObj, e, Nothing, "Наведение курсора")

        RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещения").Props.Value = ""
        RunProj.GetObjFromUniqName("Окно1.Секундомер1").Props.Start()

        sobyt.Zavershit()
    End Sub

    Public Sub Окно10Надпись10_Mousemove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Окно10Надпись10.MouseMove
        If RunProj.isINITIALIZATED Then : Exit Sub : End If
        Dim sobyt As New PropertysSobyt(Окно10Надпись10.MyObj, e, Nothing, "Движение курсора")
        ' Dragging happens only between a MouseDown that wrote "Нажали" and the next MouseUp or
        ' MouseEnter.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещения").Props.Value) = UCase("Нажали")) Then
            ' The offset is measured from the stored press point, which is never updated during
            ' the drag. For example, window X 100, press at mouse X 20, now at 25 gives a new X of
            ' 105. Y is handled the same way.
            RunProj.GetObjFromUniqName("Окно1.Окно1").Props.X = ToDouble(RunProj.GetObjFromUniqName("Окно1.Окно1").Props.X) + (sobyt.ParamyUp(MyZnak & "МЫШЬ X") - RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещенияX").Props.Value)
            RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Y = ToDouble(RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Y) + (sobyt.ParamyUp(MyZnak & "МЫШЬ Y") - RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещенияY").Props.Value)

            ' Окно2 is placed at Окно1's new position plus the offset of "Панель 2", so it moves
            ' with Окно1. For example, Окно1 X 105 and panel X 300 put Окно2 at 405.
            RunProj.GetObjFromUniqName("Окно2.Окно2").Props.X = ToDouble(RunProj.GetObjFromUniqName("Окно1.Окно1").Props.X) + RunProj.GetObjFromUniqName("Окно1.Панель 2").Props.X
            RunProj.GetObjFromUniqName("Окно2.Окно2").Props.Y = ToDouble(RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Y) + RunProj.GetObjFromUniqName("Окно1.Панель 2").Props.Y
        End If
        sobyt.Zavershit()
    End Sub

    ''' <summary>
    ''' Stops the timer before setting the mark, so the timer does not run during the drag.
    ''' </summary>
    Public Sub Окно10Надпись10_Mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Окно10Надпись10.MouseDown
        If RunProj.isINITIALIZATED Then : Exit Sub : End If
        Dim sobyt As New PropertysSobyt(Окно10Надпись10.MyObj, e, Nothing, "Нажатие кнопки мыши")

        RunProj.GetObjFromUniqName("Окно1.Секундомер1").Props.Stop()
        RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещения").Props.Value = "Нажали"
        ' Stores the press coordinates that MouseMove subtracts on every move.
        RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещенияX").Props.Value = sobyt.ParamyUp(MyZnak & "МЫШЬ X")
        RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещенияY").Props.Value = sobyt.ParamyUp(MyZnak & "МЫШЬ Y")

        sobyt.Zavershit()
    End Sub


    ''' <summary>
    ''' The south-east panel starts a drag exactly as the label does, sharing the same memory
    ''' objects.
    ''' </summary>
    Public Sub Окно10ПанельЮВ0_Mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Окно10ПанельЮВ0.MouseDown
        If RunProj.isINITIALIZATED Then : Exit Sub : End If
        Dim sobyt As New PropertysSobyt(Окно10ПанельЮВ0.MyObj, e, Nothing, "Нажатие кнопки мыши")

        RunProj.GetObjFromUniqName("Окно1.Секундомер1").Props.Stop()
        RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещения").Props.Value = "Нажали"
        RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещенияX").Props.Value = sobyt.ParamyUp(MyZnak & "МЫШЬ X")
        RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещенияY").Props.Value = sobyt.ParamyUp(MyZnak & "МЫШЬ Y")

        sobyt.Zavershit()
    End Sub
    ''' <summary>
    ''' Ends a drag started on the panel, mirroring the label's MouseUp.
    ''' </summary>
    Public Sub Окно10ПанельЮВ0_Mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Окно10ПанельЮВ0.MouseUp
        If RunProj.isINITIALIZATED Then : Exit Sub : End If

        Dim sobyt As New PropertysSobyt(Окно10ПанельЮВ0.MyObj, e, Nothing, "Отжатие кнопки мыши")

        RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещения").Props.Value = ""
        RunProj.GetObjFromUniqName("Окно1.Секундомер1").Props.Start()

        sobyt.Zavershit()
    End Sub
    ''' <summary>
    ''' Entering the panel cancels any pending drag, as entering the label does.
    ''' </summary>
    Public Sub Окно10ПанельЮВ0_Mouseenter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10ПанельЮВ0.MouseEnter
        If RunProj.isINITIALIZATED Then : Exit Sub : End If
        Dim sobyt As New PropertysSobyt(Окно10ПанельЮВ0.MyObj, e, Nothing, "Наведение курсора")

        RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещения").Props.Value = ""
        RunProj.GetObjFromUniqName("Окно1.Секундомер1").Props.Start()

        sobyt.Zavershit()
    End Sub
End Module
