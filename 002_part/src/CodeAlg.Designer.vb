Partial Module CodeAlg

    ''' <summary>
    ''' The start: the windows are built and their objects registered, then Окно1 runs.
    ''' </summary>
    Public Sub Main()
        Инициализация()
        Application.Run(Окно10Окно10)
    End Sub

    ''' <summary>
    ''' Builds the borderless player with its frame, title, buttons, track and the picture window
    ''' Окно2, and registers each object under its unique name. Handlers return at once until it
    ''' is done.
    ''' </summary>
    Public Sub Инициализация()
        RunProj.isINITIALIZATED = True
        Const Ш = 640, В = 420
        Dim T = AnchorStyles.Top, L = AnchorStyles.Left, R = AnchorStyles.Right, B = AnchorStyles.Bottom
        With Окно10Окно10
            .Text = "Медиаплеер"
            .FormBorderStyle = FormBorderStyle.None
            .StartPosition = FormStartPosition.Manual
            .SetBounds(100, 100, Ш, В)
            .BackColor = Color.DimGray
            .Props.MainForm = "Да"
        End With
        Разместить(Окно10Окно10, Окно10ПанельСЗ0, 0, 0, 4, 4, T Or L)
        Разместить(Окно10Окно10, Окно10ПанельСевер0, 4, 0, Ш - 8, 4, T Or L Or R)
        Разместить(Окно10Окно10, Окно10ПанельСВ0, Ш - 4, 0, 4, 4, T Or R)
        Разместить(Окно10Окно10, Окно10ПанельВосток0, Ш - 4, 4, 4, В - 8, T Or R Or B)
        Разместить(Окно10Окно10, Окно10ПанельЮВ0, Ш - 12, В - 12, 12, 12, B Or R)
        Разместить(Окно10Окно10, Окно10ПанельЮг30, Ш - 212, В - 4, 200, 4, B Or R)
        Разместить(Окно10Окно10, Окно10ПанельЮг20, 204, В - 4, Ш - 416, 4, B Or L Or R)
        Разместить(Окно10Окно10, Окно10ПанельЮг10, 4, В - 4, 200, 4, B Or L)
        Разместить(Окно10Окно10, Окно10ПанельЮЗ0, 0, В - 4, 4, 4, B Or L)
        Разместить(Окно10Окно10, Окно10ПанельЗапад0, 0, 4, 4, В - 8, T Or L Or B)
        Разместить(Окно10Окно10, Окно10Надпись10, 4, 4, Ш - 98, 26, T Or L Or R)
        Разместить(Окно10Окно10, Окно10КнопкаСвернуть0, Ш - 94, 4, 30, 26, T Or R)
        Разместить(Окно10Окно10, Окно10КнопкаРазвернуть0, Ш - 64, 4, 30, 26, T Or R)
        Разместить(Окно10Окно10, Окно10КнопкаВыход0, Ш - 34, 4, 30, 26, T Or R)
        Разместить(Окно10Окно10, Окно10Панель_20, 4, 30, Ш - 8, В - 114, T Or L Or R Or B)
        Разместить(Окно10Окно10, Окно10Панель_для_инструментов0, 4, В - 84, Ш - 8, 76, L Or R Or B)
        Разместить(Окно10Панель_для_инструментов0, Окно10Панель_для_бегунка0, 0, 0, Ш - 8, 26, T Or L Or R)
        Разместить(Окно10Панель_для_бегунка0, Окно10НадписьДорожка0, 10, 11, Ш - 88, 4, T Or L Or R)
        Разместить(Окно10Панель_для_бегунка0, Окно10НадписьБегунок0, 3, 3, 14, 20, T Or L)
        Разместить(Окно10Панель_для_бегунка0, Окно10НадписьВремя0, Ш - 70, 4, 60, 20, T Or R)
        Разместить(Окно10Панель_для_инструментов0, Окно10Панель_инструментов10, 0, 34, 260, 34, T Or L)
        Разместить(Окно10Панель_для_инструментов0, Окно10КнопкаФайл0, 280, 36, 80, 28, T Or L)
        Разместить(Окно10Панель_для_инструментов0, Окно10КнопкаТише0, 370, 36, 80, 28, T Or L)
        Разместить(Окно10Панель_для_инструментов0, Окно10КнопкаГромче0, 460, 36, 80, 28, T Or L)
        For Each рамка In {Окно10ПанельСЗ0, Окно10ПанельСевер0, Окно10ПанельСВ0, Окно10ПанельВосток0, Окно10ПанельЮг30, Окно10ПанельЮг20, Окно10ПанельЮг10, Окно10ПанельЮЗ0, Окно10ПанельЗапад0}
            рамка.BackColor = Color.SteelBlue
        Next
        Окно10ПанельЮВ0.BackColor = Color.Orange
        Окно10ПанельЮВ0.Cursor = Cursors.SizeNWSE
        Окно10ПанельЮВ0.BringToFront()
        Окно10Панель_20.BackColor = Color.DarkSlateGray
        Окно10Надпись10.Text = "Медиаплеер"
        Окно10Надпись10.BackColor = Color.SteelBlue
        Окно10Надпись10.ForeColor = Color.White
        Окно10Надпись10.TextAlign = ContentAlignment.MiddleLeft
        Окно10КнопкаСвернуть0.Text = "_"
        Окно10КнопкаРазвернуть0.Text = "□"
        Окно10КнопкаВыход0.Text = "X"
        Окно10КнопкаФайл0.Text = "Файл"
        Окно10КнопкаТише0.Text = "Тише"
        Окно10КнопкаГромче0.Text = "Громче"
        Окно10НадписьДорожка0.BackColor = Color.Silver
        Окно10НадписьБегунок0.BackColor = Color.Orange
        Окно10НадписьБегунок0.BringToFront()
        Окно10НадписьВремя0.Text = "0:00"
        Окно10НадписьВремя0.ForeColor = Color.White
        Окно10Панель_инструментов10.Dock = DockStyle.None
        Окно10Панель_инструментов10.Items.AddRange({Окно10ИнструментСтоп0, Окно10ИнструментПлей0, Окно10ИнструментЛево0, Окно10ИнструментПраво0})
        Окно10ИнструментСтоп0.Text = "Стоп"
        Окно10ИнструментПлей0.Text = "Плей"
        Окно10ИнструментПлей0.Props.Image = "Медиа\Play.png"
        Окно10ИнструментЛево0.Text = "«"
        Окно10ИнструментПраво0.Text = "»"
        Окно10Секундомер10.Interval = 250

        Окно20Медиа10.Dock = DockStyle.Fill
        With Окно20Окно20
            .FormBorderStyle = FormBorderStyle.None
            .StartPosition = FormStartPosition.Manual
            .ShowInTaskbar = False
            .Owner = Окно10Окно10
            .Controls.Add(Окно20Медиа10)
        End With
        _Полезные_объекты0_Полезные_объекты0.Text = "_Полезные объекты"

        RunProj.Registerobjects(GetType(CodeAlg))
        RunProj.isINITIALIZATED = False
    End Sub

    Private Sub Разместить(ByVal parent As Control, ByVal c As Control, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal anchor As AnchorStyles)
        c.SetBounds(x, y, width, height)
        c.Anchor = anchor
        parent.Controls.Add(c)
    End Sub

End Module
