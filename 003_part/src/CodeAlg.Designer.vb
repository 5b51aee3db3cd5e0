Partial Module CodeAlg

    ''' <summary>
    ''' The start: the windows are built and their objects registered, then Окно1 runs.
    ''' </summary>
    Public Sub Main()
        Инициализация()
        Application.Run(Окно10Окно10)
    End Sub

    ''' <summary>
    ''' Builds Окно1 with the path box, the tool bar and the table (name | type | size), and
    ''' registers each object under its unique name. Handlers return at once until it is done.
    ''' </summary>
    Public Sub Инициализация()
        RunProj.isINITIALIZATED = True
        Окно10Панель_инструментов10.Items.AddRange({Окно10ИнструментВверх0, Окно10ИнструментОбновить0, Окно10ИнструментСтоп0,
            Окно10ИнструментКопировать0, Окно10ИнструментВырезать0, Окно10ИнструментВставить0, Окно10ИнструментУдалить0})
        Окно10ИнструментВверх0.Text = "Вверх"
        Окно10ИнструментОбновить0.Text = "Обновить"
        Окно10ИнструментСтоп0.Text = "Стоп"
        Окно10ИнструментКопировать0.Text = "Копировать"
        Окно10ИнструментВырезать0.Text = "Вырезать"
        Окно10ИнструментВставить0.Text = "Вставить"
        Окно10ИнструментУдалить0.Text = "Удалить"
        Окно10Текст10.SetBounds(4, 32, 700, 24)
        Окно10Текст10.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Окно10КнопкаПерейти0.SetBounds(712, 31, 84, 26)
        Окно10КнопкаПерейти0.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Окно10КнопкаПерейти0.Text = "Перейти"
        With Окно10Таблица10
            .SetBounds(4, 62, 792, 510)
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
            .Columns.Add("Имя", "Имя")
            .Columns.Add("Тип", "Тип")
            .Columns.Add("Размер", "Размер")
            .ReadOnly = True
            .AllowUserToAddRows = False
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
        Окно10НадписьЗагрузка0.SetBounds(4, 576, 200, 20)
        Окно10НадписьЗагрузка0.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        With Окно10Окно10
            .Text = "Файловый менеджер"
            .ClientSize = New Size(800, 600)
            .Controls.AddRange({Окно10Текст10, Окно10КнопкаПерейти0, Окно10Таблица10, Окно10НадписьЗагрузка0, Окно10Панель_инструментов10})
            .Props.MainForm = "Да"
        End With
        _Полезные_объекты0_Полезные_объекты0.Text = "_Полезные объекты"

        RunProj.Registerobjects(GetType(CodeAlg))
        RunProj.isINITIALIZATED = False
    End Sub

End Module
