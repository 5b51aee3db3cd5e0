''' <summary>
''' Drives the player window through its own event handlers and checks the results on the runMd
''' object and the on-screen controls. A shared constructor writes one silent WAV file to the temp
''' folder. xUnit builds a new instance for each test, so every test starts with that file loaded
''' through the file button and playing. Helpers raise mouse events and tool clicks through
''' Выполнить. Several tests first click Play to pause, so that exact position checks hold.
''' </summary>
Public Class PlayerTests
    Private Shared ReadOnly Запись As String = Path.Combine(Path.GetTempPath, "запись.wav")
    Private ReadOnly Медиа As runMd = Окно20Медиа10

    ''' <summary>
    ''' Six seconds of silence as 8000 Hz, 8-bit mono WAV.
    ''' </summary>
    Shared Sub New()
        Using w As New BinaryWriter(File.Create(Запись))
            ' The RIFF size counts what follows its own field: "WAVE" (4), the fmt chunk (24) and
            ' the data header (8) make 36, plus the 48000 data bytes.
            w.Write("RIFF".ToCharArray) : w.Write(36 + 48000) : w.Write("WAVEfmt ".ToCharArray)
            ' PCM format 1, one channel and 8000 samples per second; at one byte per sample the
            ' byte rate is also 8000 and the block align is 1.
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            ' 48000 bytes at 8000 per second give six seconds; 128 is the midpoint of unsigned
            ' 8-bit samples.
            w.Write("data".ToCharArray) : w.Write(48000) : w.Write(Enumerable.Repeat(CByte(128), 48000).ToArray)
        End Using
    End Sub

    Public Sub New()
        Ответить("Open", Запись)
        Мышь(Окно10КнопкаФайл0, "MouseDown")
    End Sub

    ''' <summary>
    ''' Builds MouseEventArgs for one left click at (x, y) with a wheel delta of zero.
    ''' </summary>
    Private Sub Мышь(ByVal объект As Control, ByVal событие As String, Optional ByVal x As Integer = 0, Optional ByVal y As Integer = 0)
        Выполнить(Sub() Поднять(объект, событие, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)))
    End Sub

    Private Sub Нажать(ByVal инструмент As ToolStripItem)
        Выполнить(AddressOf инструмент.PerformClick)
    End Sub

    <Fact>
    Public Sub Файл_загружает_и_играет()
        Assert.Equal({Запись, Запись, "Медиа\Pause.png"}, {Медиа.Filenameplayed, Окно10Надпись10.Text, Окно10ИнструментПлей0.Props.Image})
        ' 48000 bytes at 8000 bytes per second is 6000 ms.
        Assert.Equal(6000, Медиа.TotalPosition)
        Threading.Thread.Sleep(300)
        Assert.InRange(CDbl(Медиа.PlayPosition), 200, 2000)
        Assert.Same(Медиа, RunProj.GetObjFromUniqName("Окно2.Медиа1"))
    End Sub

    <Fact>
    Public Sub Плей_переключает_а_Стоп_останавливает()
        Нажать(Окно10ИнструментПлей0)
        ' From the playing state the first click pauses, so the position must not move during the
        ' 200 ms sleep.
        Assert.Equal("Медиа\Play.png", Окно10ИнструментПлей0.Props.Image)
        Dim место = Медиа.PlayPosition
        Threading.Thread.Sleep(200)
        Assert.Equal(место, Медиа.PlayPosition)
        Нажать(Окно10ИнструментПлей0)
        Assert.Equal("Медиа\Pause.png", Окно10ИнструментПлей0.Props.Image)
        Threading.Thread.Sleep(200)
        Assert.True(Медиа.PlayPosition > место)
        Нажать(Окно10ИнструментСтоп0)
        Assert.Equal(0.0, Медиа.PlayPosition)
    End Sub

    <Fact>
    Public Sub Лево_и_Право_в_пределах_записи()
        Нажать(Окно10ИнструментПлей0)
        Медиа.PlayPosition = 3000
        Нажать(Окно10ИнструментЛево0)
        ' Each step is 2500 ms: 3000 goes to 500, 500 clamps to 0, 0 goes to 2500, and 5000 clamps
        ' to the 6000 end.
        Assert.Equal(500.0, Медиа.PlayPosition)
        Нажать(Окно10ИнструментЛево0)
        Assert.Equal(0.0, Медиа.PlayPosition)
        Нажать(Окно10ИнструментПраво0)
        Assert.Equal(2500.0, Медиа.PlayPosition)
        Медиа.PlayPosition = 5000
        Нажать(Окно10ИнструментПраво0)
        Assert.Equal(6000.0, Медиа.PlayPosition)
    End Sub

    <Fact>
    Public Sub Тише_и_Громче_в_пределах_0_1000()
        Медиа.Volume = 150
        Мышь(Окно10КнопкаТише0, "MouseDown")
        ' Each step is 100: 150 goes to 50, the next press clamps at 0, and 950 clamps at 1000.
        Assert.Equal(50.0, CDbl(Медиа.Volume))
        Мышь(Окно10КнопкаТише0, "MouseDown")
        Assert.Equal(0.0, CDbl(Медиа.Volume))
        Медиа.Volume = 950
        Мышь(Окно10КнопкаГромче0, "MouseDown")
        Assert.Equal(1000.0, CDbl(Медиа.Volume))
    End Sub

    <Fact>
    Public Sub Свернуть_Развернуть_и_Выход()
        Мышь(Окно10КнопкаСвернуть0, "MouseDown")
        Assert.False(Окно20Окно20.Visible)
        Мышь(Окно10КнопкаРазвернуть0, "MouseDown")
        Assert.Equal("развернуто", Окно10Окно10.Props.WindowState)
        Assert.Equal(Окно10Панель_20.Size, Окно20Окно20.Size)
        Мышь(Окно10КнопкаРазвернуть0, "MouseDown")
        Assert.Equal("нормальный", Окно10Окно10.Props.WindowState)
        Assert.True(Закончилась("Окно1.КнопкаВыход MouseDown"))
        Assert.True(Закончилась("Закрыть"))
    End Sub

    <Fact>
    Public Sub Перетаскивание_заголовка_и_угла()
        Dim было = Окно10Окно10.Bounds
        Мышь(Окно10Надпись10, "MouseDown", 10, 10)
        Мышь(Окно10Надпись10, "MouseMove", 30, 25)
        Мышь(Окно10Надпись10, "MouseUp", 30, 25)
        ' The drag from (10,10) to (30,25) moves the window by (20,15), and the second window
        ' follows at the first window's location plus the panel's offset.
        Assert.Equal(было.Location + New Size(20, 15), Окно10Окно10.Location)
        Assert.Equal(Окно10Окно10.Location + CType(Окно10Панель_20.Location, Size), Окно20Окно20.Location)
        Мышь(Окно10ПанельЮВ0, "MouseDown", 5, 5)
        Мышь(Окно10ПанельЮВ0, "MouseMove", 45, 35)
        Мышь(Окно10ПанельЮВ0, "MouseUp", 45, 35)
        ' Dragging the corner panel from (5,5) to (45,35) grows the window by (40,30).
        Assert.Equal(было.Size + New Size(40, 30), Окно10Окно10.Size)
        Assert.Equal(Окно10Панель_20.Size, Окно20Окно20.Size)
        Assert.True(Окно10Секундомер10.Enabled)
    End Sub

    <Fact>
    Public Sub Секундомер_клавиши_время_и_бегунок()
        ' The key is set only for the length of one Tick, then cleared.
        Dim клавиша = Sub(имя As String) Выполнить(Sub()
                                                          _Полезные_объекты0_Система0.Keyboardkey = имя
                                                          Поднять(Окно10Секундомер10, "Tick")
                                                          _Полезные_объекты0_Система0.Keyboardkey = ""
                                                      End Sub)
        Нажать(Окно10ИнструментПлей0)
        Медиа.PlayPosition = 3000
        клавиша("right")
        ' "right" adds 2500 to 3000, and 5500 ms shows as "0:05", with the half second dropped.
        Assert.Equal(5500.0, Медиа.PlayPosition)
        Assert.Equal("0:05", Окно10НадписьВремя0.Text)
        ' A 600-wide track would put the slider at track Left + 550 − 7.
        Assert.Equal(Окно10НадписьДорожка0.Left + Math.Round(5500 * Окно10НадписьДорожка0.Width / 6000) - 7, Окно10НадписьБегунок0.Left)
        клавиша("space")
        Assert.Equal("Медиа\Pause.png", Окно10ИнструментПлей0.Props.Image)
    End Sub

    <Fact>
    Public Sub Бегунок_перетаскивается_и_двигает_запись()
        Нажать(Окно10ИнструментПлей0)
        Выполнить(Sub() Окно10НадписьБегунок0.Left = Окно10НадписьДорожка0.Left - 7)
        Мышь(Окно10НадписьБегунок0, "MouseDown", 7)
        Assert.False(Окно10Секундомер10.Enabled)
        Мышь(Окно10НадписьБегунок0, "MouseMove", 7 + Окно10НадписьДорожка0.Width \ 2)
        ' Half the track width maps to half of 6000 ms; precision 0 compares the values rounded to
        ' whole numbers.
        Assert.Equal(3000.0, CDbl(Медиа.PlayPosition), 0)
        Мышь(Окно10НадписьБегунок0, "MouseUp")
        Assert.True(Окно10Секундомер10.Enabled)
    End Sub

    <Fact>
    Public Sub Enter_в_диалоге_не_держится_а_текст_длится_0()
        Dim текст = Path.Combine(Path.GetTempPath, "не медиа.txt")
        File.WriteAllText(текст, "текст")
        Dim клавиша = Function(окно As Control) As String
                          ' &H100 is WM_KEYDOWN; the message goes through the system object's
                          ' message filter, and Keyboardkey is then read and cleared.
                          Dim m = Message.Create(окно.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)
                          CType(_Полезные_объекты0_Система0, IMessageFilter).PreFilterMessage(m)
                          Dim нажата = _Полезные_объекты0_Система0.Keyboardkey
                          _Полезные_объекты0_Система0.Keyboardkey = ""
                          Return нажата
                      End Function
        Dim вДиалоге = ""
        Ответить("Open", текст, прежде:=Sub(окно) вДиалоге = клавиша(окно))
        Мышь(Окно10КнопкаФайл0, "MouseDown")
        ' Enter pressed inside the dialog leaves no key, and the text file loads with a total
        ' length of 0.
        Assert.Equal({"", текст, "0"}, {вДиалоге, Медиа.Filenameplayed, CStr(Медиа.TotalPosition)})
        ' The same Enter on the main window is recorded as "return".
        Assert.Equal("return", Выполнить(Function() клавиша(Окно10Окно10)))
    End Sub
End Class
