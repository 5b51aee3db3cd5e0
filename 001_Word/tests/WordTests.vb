''' <summary>
''' Tests the word-processor windows end to end with xUnit. xUnit builds a new instance for each
''' test, so each test gets its own temporary folder, which Dispose deletes with its contents. The
''' constructor also resets the document text, font, colour, indent and selection, plus the two
''' memory values. Tests click menu and toolbar items through Нажать, call Ответить with a reply
''' such as "Cancel", "OK", "Open" or "Save" before a click that opens a dialog, and read control
''' state back through Выполнить. The print test compares preview pages with a printed PDF by the
''' rows where text lines begin, as found by Строки.
''' </summary>
Public Class WordTests
    Implements IDisposable
    ''' <summary>
    ''' The "N" format gives the Guid as 32 hex digits without hyphens, so concurrent test instances
    ''' never share a folder name.
    ''' </summary>
    Private ReadOnly Папка As String = Path.Combine(Path.GetTempPath, "word" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Документ As runRT = Окно10Текстовый_документ10

    ''' <summary>
    ''' Each test starts from "раз два" with "раз" selected, the changed flag at "Нет" and no
    ''' current file, so later offsets such as Select(4, 3) for "два" rely on this text.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Папка)
        Выполнить(Sub()
                      Документ.Text = "раз два"
                      Документ.SelectAll()
                      Документ.SelectionFont = Документ.Font
                      Документ.SelectionColor = Color.Black
                      Документ.SelectionIndent = 0
                      Документ.Select(0, 3)
                      Окно10ПамятьФайлИзменяли0.Value = "Нет"
                      Окно10ПамятьТекущийФайл0.Value = ""
                  End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Папка, True)
    End Sub

    ''' <summary>
    ''' Clicks go through Выполнить like every other access to the controls.
    ''' </summary>
    Private Sub Нажать(ByVal пункт As ToolStripItem)
        Выполнить(AddressOf пункт.PerformClick)
    End Sub

    Private Function Шрифт() As Font
        Return Выполнить(Function() Документ.SelectionFont)
    End Function

    <Fact>
    Public Sub Старт_находит_объекты_по_именам()
        ' The lookup by unique name must return the same control instances the handlers use, and
        ' the "[9]" suffix picks one item of the size list.
        Assert.Same(Документ, Выполнить(Function() RunProj.GetObjFromUniqName("Окно1.Текстовый документ1")))
        Assert.Same(Окно10ИнструментРазмеры9, RunProj.GetObjFromUniqName("Окно1.ИнструментРазмеры[9]"))
        Assert.Equal({"Файл", "Правка", "Помощь"}, Окно10Меню10.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
        ' The File menu's fifth entry, at index 4, is expected to be a separator.
        Assert.IsType(Of ToolStripSeparator)(Окно10МенюФайл0.DropDownItems(4))
    End Sub

    <Fact>
    Public Sub Создать_спрашивает_о_несохранённых_изменениях()
        Dim файл = Path.Combine(Папка, "д.rtf")
        Нажать(Окно10МенюФайлСоздать0)
        ' A click on Create with no changes clears the text straight away.
        Assert.Equal("", Документ.Text)
        Выполнить(Sub() Документ.Text = "текст")
        Assert.Equal("Да", Окно10ПамятьФайлИзменяли0.Value)
        Ответить("Cancel")
        Нажать(Окно10МенюФайлСоздать0)
        ' Cancel keeps both the text and the changed state.
        Assert.Equal("текст", Документ.Text)
        Окно10ПамятьТекущийФайл0.Value = файл
        Ответить("No")
        Нажать(Окно10ИнструментСоздать0)
        ' "No" discards the changes, so nothing is written to the current file path, and the text,
        ' path and flag are all reset.
        Assert.False(File.Exists(файл))
        Assert.Equal({"", "", "Нет"}, {Документ.Text, Окно10ПамятьТекущийФайл0.Value, Окно10ПамятьФайлИзменяли0.Value})
        Выполнить(Sub() Документ.Text = "ещё")
        Окно10ПамятьТекущийФайл0.Value = файл
        Ответить("Yes")
        Нажать(Окно10МенюФайлСоздать0)
        ' "Yes" saves to the current path as RTF before clearing, which is checked by loading the
        ' file into a fresh RichTextBox.
        Assert.Contains("ещё", Выполнить(Function() New RichTextBox With {.Rtf = File.ReadAllText(файл)}.Text))
        Assert.Equal("", Документ.Text)
    End Sub

    <Fact>
    Public Sub Открыть_читает_RTF_и_простой_текст()
        Dim rtf = Path.Combine(Папка, "с.rtf"), txt = Path.Combine(Папка, "п.txt")
        ' The RTF marks "bold" with \b, so character 1 must come back bold, while the .txt
        ' contains RTF-like braces that must stay literal text.
        File.WriteAllText(rtf, "{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}\f0\fs24 \b bold\b0  plain\par}")
        File.WriteAllText(txt, "простой {\b} текст")
        Ответить("Open", rtf)
        Нажать(Окно10ИнструментОткрыть0)
        Assert.StartsWith("bold plain", Документ.Text)
        Assert.True(Выполнить(Function()
                                  Документ.Select(1, 1)
                                  Return Документ.SelectionFont.Bold
                              End Function))
        Assert.Equal({rtf, "Нет"}, {Окно10ПамятьТекущийФайл0.Value, Окно10ПамятьФайлИзменяли0.Value})
        Ответить("Cancel")
        Нажать(Окно10МенюФайлОткрыть0)
        ' Cancelling Open leaves the current file unchanged.
        Assert.Equal(rtf, Окно10ПамятьТекущийФайл0.Value)
        Ответить("Open", txt)
        Нажать(Окно10МенюФайлОткрыть0)
        Assert.Equal("простой {\b} текст", Документ.Text)
    End Sub

    <Fact>
    Public Sub Сохранить_без_пути_идёт_в_Сохранить_как()
        ' With no current file, Save asks for a path and then remembers it, so the second Save
        ' writes "три" without a dialog.
        Dim txt = Path.Combine(Папка, "т.txt")
        Ответить("Save", txt)
        Нажать(Окно10ИнструментСохранить0)
        Assert.Equal("раз два", File.ReadAllText(txt))
        Assert.Equal(txt, Окно10ПамятьТекущийФайл0.Value)
        Выполнить(Sub() Документ.Text = "три")
        Нажать(Окно10МенюФайлСохранить0)
        Assert.Equal("три", File.ReadAllText(txt))
        Dim rtf = Path.Combine(Папка, "т.rtf")
        Ответить("Save", rtf)
        Нажать(Окно10МенюФайлСохранитьКак0)
        Assert.StartsWith("{\rtf", File.ReadAllText(rtf))
    End Sub

    ''' <summary>
    ''' The rows where each line of text on a page begins.
    ''' </summary>
    Private Shared Function Строки(ByVal страница As Image) As Integer()
        ' Format32bppArgb keeps each pixel as four bytes in B, G, R, A order, so offset 3 below is
        ' alpha and offset 1 is green.
        Dim b = New Bitmap(страница).LockBits(New Rectangle(Point.Empty, страница.Size), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
        Dim точки(b.Stride * b.Height - 1) As Byte
        Runtime.InteropServices.Marshal.Copy(b.Scan0, точки, 0, точки.Length)
        ' A row counts as dark if any pixel has alpha above 128 and green below 128.
        Dim тёмные = Enumerable.Range(0, b.Height).Select(Function(y) Enumerable.Range(0, b.Width).Any(Function(x) точки(y * b.Stride + x * 4 + 3) > 128 AndAlso точки(y * b.Stride + x * 4 + 1) < 128)).ToList
        ' Only rows that are dark right under a row that is not dark are kept, which is the top of
        ' each text line. For example, dark runs at rows 10–18 and 30–38 give {10, 30}. Row 0 is
        ' never reported.
        Return Enumerable.Range(1, b.Height - 1).Where(Function(y) тёмные(y) AndAlso Not тёмные(y - 1)).ToArray
    End Function

    <Fact>
    Public Sub Печать_даёт_страницы_Просмотра()
        ' The printed PDF is looked for in the PDF folder under the user profile, and the file
        ' count taken before printing tells a new file from old ones.
        Dim pdf = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim было = If(Directory.Exists(pdf), Directory.GetFiles(pdf).Length, 0)
        Dim просмотр As New List(Of Integer())
        Выполнить(Sub() Документ.Text = String.Join(vbLf, Enumerable.Range(1, 130).Select(Function(i) "СТРОКА " & i & String.Concat(Enumerable.Repeat(" СЛОВО", i Mod 40)))))
        Ответить("Close", прежде:=Sub(окно)
                                      ' The preview's page images come from the private page_infos
                                      ' field. It is polled for up to 10 seconds while pumping
                                      ' messages, because it stays Nothing until the preview has
                                      ' rendered.
                                      Dim страницы = GetType(PrintPreviewControl).GetField("page_infos", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                      Dim управление = CType(окно, PrintPreviewDialog).PrintPreviewControl
                                      Threading.SpinWait.SpinUntil(Function()
                                                                       Application.DoEvents()
                                                                       Return страницы.GetValue(управление) IsNot Nothing
                                                                   End Function, 10000)
                                      просмотр.AddRange(CType(страницы.GetValue(управление), Printing.PreviewPageInfo()).Select(Function(с) Строки(с.Image)))
                                  End Sub)
        Нажать(Окно10МенюФайлПросмотр0)
        Ответить("OK")
        Нажать(Окно10МенюФайлПечать0)
        ' The test waits up to 30 seconds for a new file to appear.
        Assert.True(Threading.SpinWait.SpinUntil(Function() Directory.Exists(pdf) AndAlso Directory.GetFiles(pdf).Length > было, 30000))
        Threading.Thread.Sleep(1000)
        ' The newest file by write time is taken as this print.
        Dim файл = New DirectoryInfo(pdf).GetFiles.OrderBy(Function(f) f.LastWriteTime).Last
        ' pdftoppm renders each PDF page at 100 dpi to a PNG whose name starts with "с" in the
        ' temporary folder, and sorting by name gives the page order.
        Process.Start("pdftoppm", "-r 100 -png """ & файл.FullName & """ """ & Папка & "/с""").WaitForExit()
        Dim печать = Directory.GetFiles(Папка, "с*.png").OrderBy(Function(f) f).Select(Function(f) Строки(Image.FromFile(f))).ToList
        ' 130 lines of varying length must fill between 3 and 30 pages. Each page must have the
        ' same number of line starts in preview and print, and each start may differ by at most 3
        ' rows.
        Assert.InRange(просмотр.Count, 3, 30)
        Assert.Equal(просмотр.Select(Function(с) с.Length), печать.Select(Function(с) с.Length))
        Assert.All(просмотр.Zip(печать, Function(п, н) п.Zip(н, Function(a, b) Math.Abs(a - b)).Max), Sub(разница) Assert.InRange(разница, 0, 3))
    End Sub

    <Fact>
    Public Sub Выход_и_закрытие_Окно1_завершают_программу()
        ' Both the File menu's exit item and closing the window are expected to end the program.
        Assert.True(Закончилась("Окно1.МенюФайлВыход Click"))
        Assert.True(Закончилась("Закрыть"))
    End Sub

    <Fact>
    Public Sub О_программе_показывает_Окно2_а_закрытие_его_прячет()
        Нажать(Окно10МенюПомощьОПрограмме0)
        Assert.True(Окно20Окно20.Visible)
        Выполнить(AddressOf Окно20Кнопка10.PerformClick)
        Assert.False(Окно20Окно20.Visible)
        Нажать(Окно10МенюПомощьОПрограмме0)
        Выполнить(AddressOf Окно20Окно20.Close)
        ' Closing the «О программе» window must leave it neither visible nor disposed, so it can
        ' be shown again.
        Assert.False(Окно20Окно20.Visible Or Окно20Окно20.IsDisposed)
    End Sub

    ''' <summary>
    ''' Edit steps run in sequence on one text. For example, cutting "два" from "раз два три" leaves
    ''' two spaces, and paste at the caret restores it.
    ''' </summary>
    <Fact>
    Public Sub Правка_отмена_буфер_удаление_выделение()
        Выполнить(Sub()
                      Документ.Select(7, 0)
                      Документ.SelectedText = " три"
                  End Sub)
        Нажать(Окно10ИнструментОтменить0)
        Assert.Equal("раз два", Документ.Text)
        Нажать(Окно10МенюПравкаПовторить0)
        Assert.Equal("раз два три", Документ.Text)
        Выполнить(Sub() Документ.Select(0, 3))
        Нажать(Окно10МенюПравкаКопировать0)
        Assert.Equal("раз", Выполнить(Function() Clipboard.GetText))
        Выполнить(Sub() Документ.Select(4, 3))
        Нажать(Окно10МенюПравкаВырезать0)
        Assert.Equal("раз  три", Документ.Text)
        Нажать(Окно10МенюПравкаВставить0)
        Assert.Equal("раз два три", Документ.Text)
        Выполнить(Sub() Документ.Select(0, 4))
        Нажать(Окно10МенюПравкаУдалить0)
        Assert.Equal("два три", Документ.Text)
        ' Delete removes "раз " without touching the clipboard, which still holds the cut "два".
        Assert.Equal("два", Выполнить(Function() Clipboard.GetText))
        Нажать(Окно10МенюПравкаВыделитьВсё0)
        Assert.Equal("два три", Документ.SelectedText)
    End Sub

    <Fact>
    Public Sub Цвет_текста_и_выделения()
        Выполнить(Sub() Документ.SelectionColor = Color.Red)
        Ответить("Cancel")
        Нажать(Окно10МенюПравкаЦветТекста0)
        ' With Cancel the button keeps its Black back colour, and with OK it takes the selection's
        ' red.
        Assert.Equal(Color.Black.ToArgb, Окно10ИнструментЦветТекста0.BackColor.ToArgb)
        Ответить("OK")
        Нажать(Окно10ИнструментЦветТекста20)
        Assert.Equal(Color.Red.ToArgb, Окно10ИнструментЦветТекста0.BackColor.ToArgb)
        Окно10ИнструментЦветТекста0.BackColor = Color.Blue
        Нажать(Окно10ИнструментЦветТекста0)
        Assert.Equal(Color.Blue.ToArgb, Выполнить(Function() Документ.SelectionColor.ToArgb))

        Нажать(Окно10ИнструментЦветВыделения0)
        ' With its starting back colour, the highlight button marks only the selected "раз"
        ' yellow. "два" at offset 4 keeps its background.
        Assert.Equal(Color.Yellow.ToArgb, Выполнить(Function() Документ.SelectionBackColor.ToArgb))
        Assert.NotEqual(Color.Yellow.ToArgb, Выполнить(Function()
                                                           Документ.Select(4, 3)
                                                           Return Документ.SelectionBackColor.ToArgb
                                                       End Function))
        Выполнить(Sub() Документ.SelectionBackColor = Color.Lime)
        Ответить("OK")
        Нажать(Окно10ИнструментЦветВыделения20)
        Assert.Equal(Color.Lime.ToArgb, Окно10ИнструментЦветВыделения0.BackColor.ToArgb)

        Окно10ИнструментЦветТекста20.Visible = False
        Выполнить(AddressOf Окно10ИнструментЦветТекста0.ShowDropDown)
        Assert.True(Окно10ИнструментЦветТекста20.Visible)
        Выполнить(AddressOf Окно10ИнструментЦветТекста0.HideDropDown)
    End Sub

    <Fact>
    Public Sub Шрифт_открывается_на_шрифте_выделения()
        ' The font is read at offset 5 inside "два", and then the whole text is selected, so the
        ' next font dialog opens on the full text. The "8,25" form assumes a comma as the decimal
        ' separator.
        Dim шрифт5 = Function()
                         Документ.Select(5, 1)
                         Dim f = Документ.SelectionFont
                         Документ.Select(0, 7)
                         Return f.Name & f.Size & f.Style.ToString
                     End Function
        Выполнить(Sub() Документ.SelectionFont = New Font(FontFamily.GenericSerif, 14, FontStyle.Italic Or FontStyle.Strikeout))
        Ответить("Cancel")
        Assert.Equal("DejaVu Sans8,25Regular", Выполнить(шрифт5))
        Нажать(Окно10МенюПравкаШрифт0)
        Ответить("OK")
        Нажать(Окно10МенюПравкаШрифт0)
        ' After OK, "два" carries the serif 14 italic strikeout first set on "раз".
        Assert.Equal(FontFamily.GenericSerif.Name & "14Italic, Strikeout", Выполнить(шрифт5))
    End Sub

    <Fact>
    Public Sub Жирный_курсив_подчёркнутый_переключаются_у_каждой_буквы()
        Dim буквы = Function() Выполнить(Function() {1, 5}.Select(Function(i)
                                                                      Документ.Select(i, 1)
                                                                      Return Документ.SelectionFont.Size & " " & Документ.SelectionFont.Style.ToString
                                                                  End Function).ToList)
        Выполнить(Sub()
                      Документ.Select(4, 3)
                      Документ.SelectionFont = New Font(Документ.Font.FontFamily, 20)
                  End Sub)
        ' With the whole text selected, the first pass turns all three styles on and the second
        ' turns them off, while the 20-point size of "два" stays as it was.
        For Each стиль In {"Bold, Italic, Underline", "Regular"}
            Выполнить(AddressOf Документ.SelectAll)
            Нажать(Окно10ИнструментЖирный0)
            Нажать(Окно10ИнструментКурсив0)
            Нажать(Окно10ИнструментПодчеркнутый0)
            Assert.Equal({"8,25 " & стиль, "20 " & стиль}, буквы())
        Next
    End Sub

    <Fact>
    Public Sub Размер_из_списка_и_из_поля()
        Нажать(Окно10ИнструментРазмеры9)
        ' Item 9 carries "36", which is copied into the size box and then applied.
        Assert.Equal({"36", "36"}, {Окно10ИнструментРазмер0.Text, CStr(Шрифт.Size)})
        Окно10ИнструментРазмер0.Text = "11"
        Нажать(Окно10ИнструментРазмер0)
        Assert.Equal(11, Шрифт.Size)
        Окно10ИнструментРазмеры1.Visible = False
        Выполнить(AddressOf Окно10ИнструментРазмер0.ShowDropDown)
        Assert.True(Окно10ИнструментРазмеры1.Visible And Окно10ИнструментРазмеры9.Visible)
        Выполнить(AddressOf Окно10ИнструментРазмер0.HideDropDown)
    End Sub

    <Fact>
    Public Sub Отступ_сохраняется_не_меньше_0_и_выравнивание()
        Dim rtf = Path.Combine(Папка, "о.rtf")
        Нажать(Окно10ИнструментСдвигПраво0)
        Нажать(Окно10ИнструментСдвигПраво0)
        ' Each step right adds 5, and a step left from 5 ends at 0, not -5.
        Assert.Equal(10, Документ.SelectionIndent)
        Нажать(Окно10ИнструментСдвигЛево0)
        Ответить("Save", rtf)
        Нажать(Окно10ИнструментСохранить0)
        Выполнить(Sub() Документ.SelectionIndent = 0)
        Ответить("Open", rtf)
        Нажать(Окно10ИнструментОткрыть0)
        ' The indent survives a save to RTF and a reload.
        Assert.Equal(5, Документ.SelectionIndent)
        Нажать(Окно10ИнструментСдвигЛево0)
        Нажать(Окно10ИнструментСдвигЛево0)
        Assert.Equal(0, Документ.SelectionIndent)
        Нажать(Окно10ИнструментСохранить0)
        ' Save now writes to the remembered RTF path without a dialog.
        Assert.Contains("\li0", File.ReadAllText(rtf))
        Нажать(Окно10ИнструментТекстЦентр0)
        Assert.Equal(HorizontalAlignment.Center, Документ.SelectionAlignment)
        Нажать(Окно10ИнструментТекстСправа0)
        Assert.Equal(HorizontalAlignment.Right, Документ.SelectionAlignment)
        Нажать(Окно10ИнструментТекстСлева0)
        Assert.Equal(HorizontalAlignment.Left, Документ.SelectionAlignment)
    End Sub

    <Fact>
    Public Sub Ввод_отмечает_изменение_а_ссылка_уходит_системе()
        Выполнить(Sub() Документ.SelectedText = "x")
        Assert.Equal("Да", Окно10ПамятьФайлИзменяли0.Value)
        ' A clicked link is handed to the opener set up here, which records the link followed by a
        ' line feed, and the main window must stay visible.
        Dim открыто = Открыватель(Папка)
        Выполнить(Sub() Поднять(Документ, "LinkClicked", New LinkClickedEventArgs("http://example.com/x")))
        Assert.Equal("http://example.com/x" & vbLf, открыто())
        Assert.True(Окно10Окно10.Visible)
    End Sub
End Class
