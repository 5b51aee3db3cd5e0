''' <summary>
''' Drives the file manager window as a user would and checks its table and the disk afterwards.
''' Each test gets a fresh temporary folder holding a subfolder б\в and a 2048-byte а.txt, plus a
''' separate target folder; Dispose removes both. Открыть types a path and presses Перейти, and
''' Нажать selects rows by index and clicks a tool. Both return the table's rows as text, which the
''' asserts compare; the order of calls in each test is the order a user would click.
''' </summary>
Public Class ManagerTests
    Implements IDisposable
    ''' <summary>
    ''' The GUID makes the folder name unique to each test instance.
    ''' </summary>
    Private ReadOnly Папка As String = Path.Combine(Path.GetTempPath, "менеджер" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' The name is Папка with "цель" appended, so it is a sibling of Папка, not inside it, and
    ''' never shows in Папка's listing.
    ''' </summary>
    Private ReadOnly Цель As String = Папка & "цель"

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Папка, "б", "в"))
        Directory.CreateDirectory(Цель)
        ' Zero bytes of length 2048; the listing shows this size as "2 Кб".
        File.WriteAllBytes(Path.Combine(Папка, "а.txt"), New Byte(2047) {})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Папка, True)
        Directory.Delete(Цель, True)
    End Sub

    Private Function Открыть(ByVal папка As String) As String
        Return Выполнить(Function()
                             Окно10Текст10.Text = папка
                             Окно10КнопкаПерейти0.PerformClick()
                             ' Each row appears as , "name" | "type" | "size", in the form
                             ' runTl.SetRows reads.
                             Return Окно10Таблица10.Props.Rows
                         End Function)
    End Function

    Private Function Нажать(ByVal инструмент As ToolStripItem, ParamArray строки() As Integer) As String
        Return Выполнить(Function()
                             Окно10Таблица10.ClearSelection()
                             For Each строка In строки
                                 Окно10Таблица10.Rows(строка).Selected = True
                             Next
                             инструмент.PerformClick()
                             Return Окно10Таблица10.Props.Rows
                         End Function)
    End Function

    <Fact>
    Public Sub Старт_делит_колонки_и_показывает_диски()
        Запустить()
        Assert.Equal("Файловый менеджер", Выполнить(Function() RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Text))
        ' Expected widths are 50%, 25% and 20% of the table's width, each rounded.
        Assert.Equal({Math.Round(Окно10Таблица10.Width * 0.5), Math.Round(Окно10Таблица10.Width * 0.25), Math.Round(Окно10Таблица10.Width * 0.2)},
                     Выполнить(Function() Окно10Таблица10.Columns.Cast(Of DataGridViewColumn).Select(Function(c) CDbl(c.Width)).ToArray))
        ' An empty path lists the drives, and the first one here is "/".
        Assert.StartsWith(", ""/"" | ""< Диск >"" | ""0""", Открыть(""))
        Assert.Equal("100%", Окно10НадписьЗагрузка0.Text)
    End Sub

    <Fact>
    Public Sub Перейти_показывает_папки_затем_файлы()
        ' Folders come before files; a folder's size is "0", and a file is split into its name and
        ' its extension.
        Assert.Equal(", ""б"" | ""< Папка >"" | ""0"", ""а"" | "".txt"" | ""2 Кб""", Открыть(Папка))
        ' An empty folder and a missing folder both give empty text.
        Assert.Equal("", Открыть(Path.Combine(Папка, "б", "в")))
        Assert.Equal("", Открыть(Папка & "\нет"))
        Открыть("")
        Assert.Equal(", ""в"" | ""< Папка >"" | ""0""", Выполнить(Function()
                                                              Окно10Текст10.Text = Папка & "\б"
                                                              Поднять(Окно10Текст10, "KeyDown", New KeyEventArgs(Keys.Enter))
                                                              Return Окно10Таблица10.Props.Rows
                                                          End Function))
    End Sub

    <Fact>
    Public Sub Тысячи_файлов_за_секунды()
        For i = 1 To 2000
            File.WriteAllText(Path.Combine(Папка, i & ".txt"), "")
        Next
        Dim часы = Stopwatch.StartNew
        Открыть(Папка)
        ' The 2000 new files plus б and а.txt make 2002 rows.
        Assert.Equal(2002, Окно10Таблица10.RowCount)
        Assert.InRange(часы.Elapsed.TotalSeconds, 0, 20)
    End Sub

    <Fact>
    Public Sub Вверх_и_Обновить()
        Открыть(Папка & "\б\")
        Выполнить(Sub() Поднять(Окно10Таблица10, "CellDoubleClick", New DataGridViewCellEventArgs(0, 0)))
        ' Row 0 of Папка\б\ is в, and the double-click moves into it.
        Assert.Equal(Папка & "\б\в", Окно10Текст10.Text)
        Нажать(Окно10ИнструментВверх0)
        ' The first Вверх goes from в to б, and this second one reaches Папка, whose listing holds
        ' б.
        Assert.Contains("""б"" | ""< Папка >""", Нажать(Окно10ИнструментВверх0))
        File.WriteAllText(Path.Combine(Папка, "г.txt"), "")
        Assert.Contains("""г"" | "".txt""", Нажать(Окно10ИнструментОбновить0))
        Открыть("/")
        ' At the root, Вверх leaves the drive list in place.
        Assert.StartsWith(", ""/"" | ""< Диск >""", Нажать(Окно10ИнструментВверх0))
        Assert.StartsWith(", ""/"" | ""< Диск >""", Нажать(Окно10ИнструментВверх0))
    End Sub

    <Fact>
    Public Sub Стоп_прерывает_список_папок_и_файлов()
        For i = 1 To 2000
            File.WriteAllText(Path.Combine(Цель, i & ".txt"), "")
        Next
        For Each где In {Папка, Цель}
            ' Stop is queued through BeginInvoke before Перейти. In both folders the listing must
            ' then end before any .txt row appears.
            Assert.DoesNotContain(".txt", Выполнить(Function()
                                                        Окно10Текст10.Text = где
                                                        Окно10Окно10.BeginInvoke(Sub() Окно10ИнструментСтоп0.PerformClick())
                                                        Окно10КнопкаПерейти0.PerformClick()
                                                        Return Окно10Таблица10.Props.Rows
                                                    End Function))
        Next

        Открыть(Папка)
        Нажать(Окно10ИнструментКопировать0, 1)
        Открыть(Path.Combine(Папка, "б", "в"))
        Выполнить(Sub()
                      Окно10Окно10.BeginInvoke(Sub() Окно10ИнструментСтоп0.PerformClick())
                      Окно10ИнструментВставить0.PerformClick()
                  End Sub)
        ' The queued Stop raises the counter past the file count, so the paste loop copies nothing
        ' and в stays empty.
        Assert.Empty(Directory.GetFileSystemEntries(Path.Combine(Папка, "б", "в")))
    End Sub

    <Fact>
    Public Sub Копировать_и_Вырезать_затем_Вставить()
        Открыть(Папка)
        Нажать(Окно10ИнструментВырезать0, 1)
        Нажать(Окно10ИнструментКопировать0, 0, 1)
        ' This Копировать replaces what Вырезать stored. The paths are joined with ";" in row
        ' order.
        Assert.Equal(Папка & "\б;" & Папка & "\а.txt", Окно10ПамятьКопирования0.Value)
        Открыть(Цель)
        ' The later Копировать cleared the cut flag, so this paste only copies. б arrives with its
        ' subfolder, and а.txt stays in Папка.
        Assert.Equal(", ""б"" | ""< Папка >"" | ""0"", ""а"" | "".txt"" | ""2 Кб""", Нажать(Окно10ИнструментВставить0))
        Assert.True(Directory.Exists(Path.Combine(Цель, "б", "в")))
        Assert.True(File.Exists(Path.Combine(Папка, "а.txt")))

        Открыть(Папка)
        Нажать(Окно10ИнструментВырезать0, 1)
        Открыть(Path.Combine(Цель, "б"))
        Нажать(Окно10ИнструментВставить0)
        ' A cut followed by a paste copies а.txt and then deletes the source, so the file moves.
        Assert.False(File.Exists(Path.Combine(Папка, "а.txt")))
        Assert.True(File.Exists(Path.Combine(Цель, "б", "а.txt")))
        ' The paste clears the cut flag when it finishes.
        Assert.Equal("Нет", Окно10ПамятьВырезали0.Value)
    End Sub

    <Fact>
    Public Sub Удалить_удаляет_выбранное()
        Открыть(Папка)
        ' Deleting both rows leaves the listing empty.
        Assert.Equal("", Нажать(Окно10ИнструментУдалить0, 0, 1))
        Assert.Empty(Directory.GetFileSystemEntries(Папка))
    End Sub

    <Fact>
    Public Sub Двойной_клик_открывает_папку_файл_или_сообщает()
        Dim открыто = Открыватель(Цель)
        File.WriteAllText(Path.Combine(Папка, "таблица.csv"), "")
        Открыть(Папка)
        Dim дважды = Sub(строка As Integer) Выполнить(Sub() Поднять(Окно10Таблица10, "CellDoubleClick", New DataGridViewCellEventArgs(0, строка)))
        дважды(2)
        ' Row 2 is таблица.csv, after б and а.txt; double-clicking a file passes its full path on.
        Assert.Equal(Path.Combine(Папка, "таблица.csv") & vbLf, открыто())
        File.Delete(Path.Combine(Папка, "а.txt"))
        Dim сообщение = Ответить("OK")
        дважды(1)
        ' а.txt was removed after the listing was made, so double-clicking its row shows a message
        ' that carries the window's title.
        Assert.Equal("Файловый менеджер", сообщение.Value)

        дважды(0)
        ' Double-clicking a folder row moves into that folder and lists it.
        Assert.Equal(Папка & "\б", Окно10Текст10.Text)
        Assert.Equal(", ""в"" | ""< Папка >"" | ""0""", Окно10Таблица10.Props.Rows)
    End Sub

    <Fact>
    Public Sub Размер_окна_меняет_колонки()
        Dim ширина = Выполнить(Function()
                                   Окно10Окно10.Width += 200
                                   Return Окно10Таблица10.Width
                               End Function)
        ' After the window grows, column 0 is again half of the new table width.
        Assert.Equal(CInt(Math.Round(ширина * 0.5)), Окно10Таблица10.Columns(0).Width)
    End Sub

    <Fact>
    Public Sub Закрытие_окна_завершает_программу()
        Assert.True(Закончилась("Закрыть"))
    End Sub
End Class
