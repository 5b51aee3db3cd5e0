' Drives a media player's two windows from mouse, timer and creation events by reading and writing
' object properties that it looks up through RunProj.GetObjFromUniqName. The buttons on Окно1
' change the volume, minimize, toggle maximize or end the program, and most of them then hand
' keyboard focus back to Окно1.КнопкаФайл. A timer tick maps the last keyboard key to the same
' handlers and moves the time label and the НадписьБегунок marker along НадписьДорожка. Dragging
' the marker uses ПамятьПеремещения as a pressed flag and ПамятьБегунок as the press X, and stops
' Секундомер1 until release. Each handler returns at once while RunProj.isINITIALIZATED is set,
' and otherwise does its work between creating a PropertysSobyt and calling its Zavershit.
Partial Module CodeAlg

    Sub Окно10КнопкаГромче0_Mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Окно10КнопкаГромче0.MouseDown
        '//Если инициализируется то на выход. Заглушка
        If RunProj.isINITIALIZATED Then : Exit Sub : End If

        ' The wrapper is built before any property change and finished with Zavershit as the last
        ' step; the other handlers keep the same order.
        Dim sobyt As New PropertysSobyt(Окно10КнопкаГромче0.MyObj, e, Nothing, "Нажатие кнопки мыши")

        ' Volume rises by 100 per press and is capped at 1000: 850 becomes 950, but 950 would
        ' reach 1050, so it is set to 1000 instead.
        If returnBoolean(ToDouble(RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.Volume) + 100 < 1000) Then
            RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.Volume = ToDouble(RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.Volume) + 100
        Else
            RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.Volume = 1000
        End If

        ' After the volume change, keyboard focus moves to Окно1.КнопкаФайл, as in the minimize
        ' and maximize handlers.
        RunProj.GetObjFromUniqName("Окно1.КнопкаФайл").Props.Focus()

        sobyt.Zavershit()
    End Sub

    Sub Окно10КнопкаСвернуть0_Mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Окно10КнопкаСвернуть0.MouseDown
        '//Если инициализируется то на выход. Заглушка
        If RunProj.isINITIALIZATED Then : Exit Sub : End If

        Dim sobyt As New PropertysSobyt(Окно10КнопкаСвернуть0.MyObj, e, Nothing, "Нажатие кнопки мыши")

        RunProj.GetObjFromUniqName("Окно1.КнопкаФайл").Props.Focus()
        ' Minimizing Окно1 does not by itself hide Окно2, so Окно2 is hidden in a separate step.
        RunProj.GetObjFromUniqName("Окно1.Окно1").Props.WindowState = "свернуто"
        RunProj.GetObjFromUniqName("Окно2.Окно2").Props.Visible = "Нет"

        sobyt.Zavershit()
    End Sub

    Sub Окно10КнопкаРазвернуть0_Mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Окно10КнопкаРазвернуть0.MouseDown
        '//Если инициализируется то на выход. Заглушка
        If RunProj.isINITIALIZATED Then : Exit Sub : End If

        Dim sobyt As New PropertysSobyt(Окно10КнопкаРазвернуть0.MyObj, e, Nothing, "Нажатие кнопки мыши")

        ' Only the state "нормальный", compared case-insensitively, becomes "развернуто"; any
        ' other value, including "развернуто" and "свернуто", goes back to "нормальный".
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Окно1").Props.WindowState) = UCase("нормальный")) Then
            RunProj.GetObjFromUniqName("Окно1.Окно1").Props.WindowState = "развернуто"
        Else
            RunProj.GetObjFromUniqName("Окно1.Окно1").Props.WindowState = "нормальный"
        End If

        ' Окно1 has just changed size, so the Окно20 creation handler is run again to lay Окно2
        ' over Панель 2 once more.
        Call Окно20Окно20_Created(Окно20Окно20, Nothing)

        RunProj.GetObjFromUniqName("Окно1.КнопкаФайл").Props.Focus()

        sobyt.Zavershit()
    End Sub

    ''' <summary>
    ''' End stops the whole program at once, so nothing in this handler runs after it.
    ''' </summary>
    Sub Окно10КнопкаВыход0_Mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Окно10КнопкаВыход0.MouseDown
        '//Если инициализируется то на выход. Заглушка
        If RunProj.isINITIALIZATED Then : Exit Sub : End If

        Dim sobyt As New PropertysSobyt(Окно10КнопкаВыход0.MyObj, e, Nothing, "Нажатие кнопки мыши")

        End

        sobyt.Zavershit()
    End Sub

    Sub Окно10Секундомер10_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Секундомер10.Tick
        '//Если инициализируется то на выход. Заглушка
        If RunProj.isINITIALIZATED Then : Exit Sub : End If

        Dim sobyt As New PropertysSobyt(Окно10Секундомер10.MyObj, e, Nothing, "Тикнул")

        ' The key is copied into ПамятьКлавиша first, and every branch below reads that copy, so
        ' one tick acts on a single key value.
        RunProj.GetObjFromUniqName("Окно1.ПамятьКлавиша").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Система").Props.Keyboardkey

        ' Keys are compared case-insensitively: right and left call the tool handlers, space calls
        ' the play handler, and return calls the double-click handler, which toggles maximize; any
        ' other key does nothing.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.ПамятьКлавиша").Props.Value) = UCase("right")) Then
            Call Окно10ИнструментПраво0_Click(Окно10ИнструментПраво0, Nothing)
        ElseIf returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.ПамятьКлавиша").Props.Value) = UCase("left")) Then
            Call Окно10ИнструментЛево0_Click(Окно10ИнструментЛево0, Nothing)
        ElseIf returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.ПамятьКлавиша").Props.Value) = UCase("space")) Then
            Call Окно10ИнструментПлей0_Click(Окно10ИнструментПлей0, Nothing)
        ElseIf returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.ПамятьКлавиша").Props.Value) = UCase("return")) Then
            Call Окно20Медиа10_Doubleclick(Окно20Медиа10, Nothing)
        End If

        RunProj.GetObjFromUniqName("Окно1.НадписьВремя").Props.Text = RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.PlayTime

        ' The marker's X is the track's X plus the played share of the track width, less 7: with
        ' track X 20, width 300, TotalPosition 600 and PlayPosition 150, this gives 20 + Round(75)
        ' - 7 = 88.
        RunProj.GetObjFromUniqName("Окно1.НадписьБегунок").Props.X = ToDouble(RunProj.GetObjFromUniqName("Окно1.НадписьДорожка").Props.X) + Props.Round(RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.PlayPosition * (RunProj.GetObjFromUniqName("Окно1.НадписьДорожка").Props.Width / RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.TotalPosition)) - 7

        sobyt.Zavershit()
    End Sub

    Sub Окно10НадписьБегунок0_Mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Окно10НадписьБегунок0.MouseUp
        '//Если инициализируется то на выход. Заглушка
        If RunProj.isINITIALIZATED Then : Exit Sub : End If

        Dim sobyt As New PropertysSobyt(Окно10НадписьБегунок0.MyObj, e, Nothing, "Отжатие кнопки мыши")

        RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещения").Props.Value = ""
        ' Clearing the flag ends the drag, and restarting the timer lets the tick move the marker
        ' with playback again.
        RunProj.GetObjFromUniqName("Окно1.Секундомер1").Props.Start()

        sobyt.Zavershit()
    End Sub

    Sub Окно10НадписьБегунок0_Mouseenter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10НадписьБегунок0.MouseEnter
        '//Если инициализируется то на выход. Заглушка
        If RunProj.isINITIALIZATED Then : Exit Sub : End If

        Dim sobyt As New PropertysSobyt(Окно10НадписьБегунок0.MyObj, e, Nothing, "Наведение курсора")

        ' Entering the marker also clears the flag, so mouse movement needs a fresh press before
        ' it drags.
        RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещения").Props.Value = ""

        sobyt.Zavershit()
    End Sub

    Sub Окно10НадписьБегунок0_Mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Окно10НадписьБегунок0.MouseDown
        '//Если инициализируется то на выход. Заглушка
        If RunProj.isINITIALIZATED Then : Exit Sub : End If

        Dim sobyt As New PropertysSobyt(Окно10НадписьБегунок0.MyObj, e, Nothing, "Нажатие кнопки мыши")

        ' The tick stops moving the marker while it is dragged; the press point is the
        ' reference for every later move.
        RunProj.GetObjFromUniqName("Окно1.Секундомер1").Props.Stop()
        ' "Нажали" is the flag value that the Mousemove handler tests case-insensitively.
        RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещения").Props.Value = "Нажали"
        RunProj.GetObjFromUniqName("Окно1.ПамятьБегунок").Props.Value = sobyt.ParamyUp(MyZnak & "МЫШЬ X")

        sobyt.Zavershit()
    End Sub

    Sub Окно10НадписьБегунок0_Mousemove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Окно10НадписьБегунок0.MouseMove
        '//Если инициализируется то на выход. Заглушка
        If RunProj.isINITIALIZATED Then : Exit Sub : End If

        Dim sobyt As New PropertysSobyt(Окно10НадписьБегунок0.MyObj, e, Nothing, "Движение курсора")

        ' Unless the Mousedown handler has set the flag, moving over the marker changes nothing.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.ПамятьПеремещения").Props.Value) = UCase("Нажали")) Then
            ' The marker follows the mouse, and the play position follows the marker by the
            ' inverse of the tick's formula: with track X 20, width 300 and TotalPosition 600,
            ' marker X 88 gives (88 + 7 - 20) * 2 = 150.
            RunProj.GetObjFromUniqName("Окно1.НадписьБегунок").Props.X = ToDouble(RunProj.GetObjFromUniqName("Окно1.НадписьБегунок").Props.X) + (sobyt.ParamyUp(MyZnak & "МЫШЬ X") - RunProj.GetObjFromUniqName("Окно1.ПамятьБегунок").Props.Value)
            RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.PlayPosition = (ToDouble(RunProj.GetObjFromUniqName("Окно1.НадписьБегунок").Props.X) + 7 - RunProj.GetObjFromUniqName("Окно1.НадписьДорожка").Props.X) * (RunProj.GetObjFromUniqName("Окно2.Медиа1").Props.TotalPosition / RunProj.GetObjFromUniqName("Окно1.НадписьДорожка").Props.Width)
        End If

        sobyt.Zavershit()
    End Sub

    ''' <summary>
    ''' The maximize handler also calls this with Nothing as arguments, so the layout is redone each
    ''' time Окно1 switches between normal and maximized.
    ''' </summary>
    Sub Окно20Окно20_Created(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно20Окно20.Created
        '//Если инициализируется то на выход. Заглушка
        If RunProj.isINITIALIZATED Then : Exit Sub : End If

        Dim sobyt As New PropertysSobyt(Окно20Окно20.MyObj, e, Nothing, "Создание")

        ' Окно2 lies exactly over Панель 2: Окно1's place plus the panel's, the panel's size.
        RunProj.GetObjFromUniqName("Окно2.Окно2").Props.X = ToDouble(RunProj.GetObjFromUniqName("Окно1.Окно1").Props.X) + RunProj.GetObjFromUniqName("Окно1.Панель 2").Props.X
        RunProj.GetObjFromUniqName("Окно2.Окно2").Props.Y = ToDouble(RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Y) + RunProj.GetObjFromUniqName("Окно1.Панель 2").Props.Y
        RunProj.GetObjFromUniqName("Окно2.Окно2").Props.Width = RunProj.GetObjFromUniqName("Окно1.Панель 2").Props.Width
        RunProj.GetObjFromUniqName("Окно2.Окно2").Props.Height = RunProj.GetObjFromUniqName("Окно1.Панель 2").Props.Height

        sobyt.Zavershit()
    End Sub

    Sub Окно20Медиа10_Created(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно20Медиа10.Created
        '//Если инициализируется то на выход. Заглушка
        If RunProj.isINITIALIZATED Then : Exit Sub : End If

        Dim sobyt As New PropertysSobyt(Окно20Медиа10.MyObj, e, Nothing, "Создание")

        ' From here on the tick polls the keys and moves the time and the marker.
        RunProj.GetObjFromUniqName("Окно1.Секундомер1").Props.Start()

        sobyt.Zavershit()
    End Sub

    Sub Окно20Медиа10_Doubleclick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно20Медиа10.DoubleClick
        '//Если инициализируется то на выход. Заглушка
        If RunProj.isINITIALIZATED Then : Exit Sub : End If

        Dim sobyt As New PropertysSobyt(Окно20Медиа10.MyObj, e, Nothing, "Двойной клик")

        ' A double-click and the return key, through the tick, both reuse the maximize toggle,
        ' which also re-fits Окно2.
        Call Окно10КнопкаРазвернуть0_Mousedown(Окно10КнопкаРазвернуть0, Nothing)

        sobyt.Zavershit()
    End Sub

End Module
