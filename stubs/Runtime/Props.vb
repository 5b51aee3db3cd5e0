' Replaces the run-time library of the generated code: an object's descriptor and its properties
' and actions as the handlers use them (flags are "Да"/"Нет", numbers come as numbers or text).
Public Class Props
    Public obj As Object
    Public UniqName As String = ""
    Public MainForm As String = "Нет"
    Public CancelClose As String = "Нет"
    Public IntervalCount As Integer
    Private ImageFile As String = ""
    Private Sostoyanie As String = "нормальный"
    Private Mesto As Rectangle

    Public Sub New(ByVal obj As Object)
        Me.obj = obj
    End Sub

    Public Shared Function Round(ByVal x As Object) As Double
        Return Math.Round(ToDouble(x))
    End Function

    Private Shared Function Flag(ByVal b As Boolean) As String
        Return If(b, "Да", "Нет")
    End Function

    ''' <summary>
    ''' A value that is no number (a division by a zero length) leaves the coordinate as it is.
    ''' </summary>
    Private Shared Function Chislo(ByVal value As Object, ByVal old As Integer) As Integer
        Dim d = ToDouble(value)
        Return If(Double.IsNaN(d) OrElse Double.IsInfinity(d), old, CInt(d))
    End Function

#Region "Место и вид"
    Public Property X As Object
        Get
            Return obj.Left
        End Get
        Set(ByVal value As Object)
            obj.Left = Chislo(value, obj.Left)
        End Set
    End Property

    Public Property Y As Object
        Get
            Return obj.Top
        End Get
        Set(ByVal value As Object)
            obj.Top = Chislo(value, obj.Top)
        End Set
    End Property

    Public Property Width As Object
        Get
            Return obj.Width
        End Get
        Set(ByVal value As Object)
            obj.Width = Chislo(value, obj.Width)
        End Set
    End Property

    Public Property Height As Object
        Get
            Return obj.Height
        End Get
        Set(ByVal value As Object)
            obj.Height = Chislo(value, obj.Height)
        End Set
    End Property

    Public Property Visible As String
        Get
            Return Flag(obj.Visible)
        End Get
        Set(ByVal value As String)
            obj.Visible = DaOrNet(value)
        End Set
    End Property

    Public Property Enabled As String
        Get
            Return Flag(obj.Enabled)
        End Get
        Set(ByVal value As String)
            obj.Enabled = DaOrNet(value)
        End Set
    End Property

    Public Property TopMost As String
        Get
            Return Flag(obj.TopMost)
        End Get
        Set(ByVal value As String)
            obj.TopMost = DaOrNet(value)
        End Set
    End Property

    Public Property Text As String
        Get
            Return obj.Text
        End Get
        Set(ByVal value As String)
            obj.Text = value
        End Set
    End Property

    Public Property Backcolor As Color
        Get
            Return obj.BackColor
        End Get
        Set(ByVal value As Color)
            obj.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' The picture's file, relative to the program's folder, as it was given.
    ''' </summary>
    Public Property Image As String
        Get
            Return ImageFile
        End Get
        Set(ByVal value As String)
            ImageFile = value
            obj.Image = System.Drawing.Image.FromFile(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, value.Replace("\"c, Path.DirectorySeparatorChar)))
        End Set
    End Property

    ''' <summary>
    ''' Mono neither reads a maximised window back nor restores it, so a window is maximised here
    ''' over the screen's working area and put back in its place. X11 minimises a window a little
    ''' later, so a minimise waits for it (at most 0,5 s) before the handler goes on.
    ''' </summary>
    Public Property WindowState As String
        Get
            Return If(obj.WindowState = FormWindowState.Minimized, "свернуто", Sostoyanie)
        End Get
        Set(ByVal value As String)
            If LCase(value) = "свернуто" Then
                obj.WindowState = FormWindowState.Minimized
                Dim clock = Stopwatch.StartNew
                Do While obj.WindowState <> FormWindowState.Minimized AndAlso clock.ElapsedMilliseconds < 500
                    Application.DoEvents()
                Loop
                Return
            End If
            obj.WindowState = FormWindowState.Normal
            If LCase(value) = "развернуто" Then
                If Sostoyanie <> "развернуто" Then Mesto = obj.Bounds
                obj.Bounds = Screen.FromControl(obj).WorkingArea
            ElseIf Sostoyanie = "развернуто" Then
                obj.Bounds = Mesto
            End If
            Sostoyanie = LCase(value)
        End Set
    End Property

    Public Sub Focus()
        obj.Focus()
    End Sub

    Public Sub Show()
        obj.Show()
    End Sub

    Public Sub Start()
        obj.Start()
    End Sub

    Public Sub [Stop]()
        obj.Stop()
    End Sub
#End Region

#Region "Текстовый документ"
    ''' <summary>
    ''' The selection's first letter's font. Mono answers a selection made with the mouse, or one
    ''' of several fonts, otherwise.
    ''' </summary>
    Private ReadOnly Property Shrift As Font
        Get
            Dim start = obj.SelectionStart, length = obj.SelectionLength
            obj.Select(start, 1)
            Shrift = obj.SelectionFont
            obj.Select(start, length)
        End Get
    End Property

    ''' <summary>
    ''' Gives each run of one font in the selection the font that change makes of it, so that a
    ''' change of one attribute keeps each letter's others; with no selection, the font to type in.
    ''' </summary>
    Private Sub Kazhdomu(ByVal change As Func(Of Font, Font))
        Dim rt As RichTextBox = obj
        Dim start = rt.SelectionStart, length = rt.SelectionLength, i = start
        If length = 0 Then rt.SelectionFont = change(Shrift) : Return
        Do While i < start + length
            rt.Select(i, 1)
            Dim f = rt.SelectionFont, k = i + 1
            Do While k < start + length
                rt.Select(k, 1)
                If Not rt.SelectionFont.Equals(f) Then Exit Do
                k += 1
            Loop
            rt.Select(i, k - i)
            rt.SelectionFont = change(f)
            i = k
        Loop
        rt.Select(start, length)
    End Sub

    Private Sub Stil(ByVal style As FontStyle, ByVal value As String)
        Kazhdomu(Function(f) New Font(f, If(DaOrNet(value), f.Style Or style, f.Style And Not style)))
    End Sub

    Public Property SelectionFontBold As String
        Get
            Return Flag(Shrift.Bold)
        End Get
        Set(ByVal value As String)
            Stil(FontStyle.Bold, value)
        End Set
    End Property

    Public Property SelectionFontItalic As String
        Get
            Return Flag(Shrift.Italic)
        End Get
        Set(ByVal value As String)
            Stil(FontStyle.Italic, value)
        End Set
    End Property

    Public Property SelectionFontUnderline As String
        Get
            Return Flag(Shrift.Underline)
        End Get
        Set(ByVal value As String)
            Stil(FontStyle.Underline, value)
        End Set
    End Property

    Public Property SelectionFontStrikeout As String
        Get
            Return Flag(Shrift.Strikeout)
        End Get
        Set(ByVal value As String)
            Stil(FontStyle.Strikeout, value)
        End Set
    End Property

    Public Property SelectionFontFamily As String
        Get
            Return Shrift.FontFamily.Name
        End Get
        Set(ByVal value As String)
            Kazhdomu(Function(f) New Font(value, f.Size, f.Style))
        End Set
    End Property

    Public Property SelectionFontSize As Object
        Get
            Return Shrift.Size
        End Get
        Set(ByVal value As Object)
            Kazhdomu(Function(f) New Font(f.FontFamily, CSng(ToDouble(value)), f.Style))
        End Set
    End Property

    Public Property SelectionColor As Color
        Get
            Return obj.SelectionColor
        End Get
        Set(ByVal value As Color)
            obj.SelectionColor = value
        End Set
    End Property

    Public Property SelectionBackColor As Color
        Get
            Return CType(obj, runRT).SelectionBackColor
        End Get
        Set(ByVal value As Color)
            CType(obj, runRT).SelectionBackColor = value
        End Set
    End Property

    Public Property SelectionIndent As Object
        Get
            Return CType(obj, runRT).SelectionIndent
        End Get
        Set(ByVal value As Object)
            CType(obj, runRT).SelectionIndent = CInt(ToDouble(value))
        End Set
    End Property

    Public WriteOnly Property SelectionAlignment As String
        Set(ByVal value As String)
            obj.SelectionAlignment = {HorizontalAlignment.Left, HorizontalAlignment.Center, HorizontalAlignment.Right}(Array.IndexOf({"слева", "центр", "справа"}, LCase(value)))
        End Set
    End Property

    Public Property SelectedText As String
        Get
            Return obj.SelectedText
        End Get
        Set(ByVal value As String)
            obj.SelectedText = value
        End Set
    End Property

    Public Property InternetLink As String
        Get
            Return Flag(obj.DetectUrls)
        End Get
        Set(ByVal value As String)
            obj.DetectUrls = DaOrNet(value)
        End Set
    End Property

    Public Sub GoInternetLink(ByVal link As String)
        Otkryt(link)
    End Sub

    ''' <summary>
    ''' An RTF file keeps its formatting; any other file is read as plain text.
    ''' </summary>
    Public Sub OpenFile(ByVal file As String)
        Dim text = IO.File.ReadAllText(file)
        If text.StartsWith("{\rtf") Then obj.Rtf = text Else obj.Text = text
    End Sub

    ''' <summary>
    ''' A .txt name is written as plain text, any other as RTF.
    ''' </summary>
    Public Sub SaveFile(ByVal file As String)
        IO.File.WriteAllText(file, If(LCase(Path.GetExtension(file)) = ".txt", obj.Text, CType(obj, runRT).Rtf))
    End Sub

    Public Sub Undo()
        obj.Undo()
    End Sub

    Public Sub Redo()
        obj.Redo()
    End Sub

    Public Sub Copy()
        CType(obj, runRT).Copy()
    End Sub

    Public Sub Cut()
        CType(obj, runRT).Cut()
    End Sub

    Public Sub Paste()
        obj.Paste()
    End Sub

    Public Sub SelectAll()
        obj.SelectAll()
    End Sub
#End Region

#Region "Таблица"
    Public Sub ColumnsWidth(ByVal column As Integer, ByVal width As Object)
        obj.Columns(column).Width = CInt(ToDouble(width))
    End Sub

    ''' <summary>
    ''' Rows and columns are numbered from 0.
    ''' </summary>
    Public Function ItemValue(ByVal row As Object, ByVal column As Integer) As String
        Return obj.Rows(CInt(ToDouble(row))).Cells(column).Value
    End Function

    ''' <summary>
    ''' The selected rows' numbers, comma-separated, in table order.
    ''' </summary>
    Public ReadOnly Property SelectedRows As String
        Get
            Return String.Join(",", CType(obj, DataGridView).SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index).OrderBy(Function(i) i))
        End Get
    End Property

    ''' <summary>
    ''' The rows as text: each row is ", " then its cells, quoted and joined by " | ";
    ''' "" clears the table. Text that extends the rows already shown only adds the new rows.
    ''' </summary>
    Public Property Rows As String
        Get
            Return obj.TextRows
        End Get
        Set(ByVal value As String)
            obj.SetRows(value)
        End Set
    End Property
#End Region
End Class
