' Replaces the run-time library of the generated code: its objects, each the Windows Forms class
' whose events the handlers name, with its descriptor MyObj and its Props.
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' A window. Created is raised once, when it first appears on screen.
''' </summary>
Public Class runF
    Inherits Form
    Public Shadows Event Created As EventHandler
    Public ReadOnly Property MyObj As New Props(Me)
    Public ReadOnly Property Props As Props = MyObj

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        RaiseEvent Created(Me, e)
    End Sub

    Private Shared Zakryvaetsya As Boolean

    ''' <summary>
    ''' FormClosing is raised once at a time: Mono's Application.Exit raises it on every window,
    ''' also on those whose handler is running and called it, with no guard against re-entry.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If Zakryvaetsya Then Return
        Zakryvaetsya = True
        Try
            MyBase.OnFormClosing(e)
        Finally
            Zakryvaetsya = False
        End Try
    End Sub
End Class

''' <summary>
''' A rich text document. What Mono's RichTextBox lacks is done here over what it offers: the
''' indent of the selection's paragraphs, the selection's back colour, and RTF that keeps
''' letters beyond Latin-1 and each paragraph's indent.
''' </summary>
Public Class runRT
    Inherits RichTextBox
    Public ReadOnly Property MyObj As New Props(Me)
    Public ReadOnly Property Props As Props = MyObj
    Private Const Vse = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    Private Shared Function Pole(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType.GetField(name, Vse).GetValue(o)
    End Function

    ''' <summary>
    ''' Mono's lines of the paragraphs that the selection touches.
    ''' </summary>
    Private Function Stroki() As List(Of Object)
        Dim doc = Pole(Me, "document")
        Dim metod = Function(name As String, x As Object) doc.GetType.GetMethod(name, Vse).Invoke(doc, {x})
        Dim first = metod("ParagraphStart", Pole(Pole(doc, "selection_start"), "line"))
        Dim last = metod("ParagraphEnd", Pole(Pole(doc, "selection_end"), "line"))
        Return Enumerable.Range(Pole(first, "line_no"), Pole(last, "line_no") - Pole(first, "line_no") + 1).Select(Function(n) metod("GetLine", n)).ToList
    End Function

    ''' <summary>
    ''' 0 or more, as on Windows: a value below 0 is taken as 0.
    ''' </summary>
    Public Shadows Property SelectionIndent As Integer
        Get
            Return Stroki.First.GetType.GetProperty("Indent", Vse).GetValue(Stroki.First)
        End Get
        Set(ByVal value As Integer)
            For Each line In Stroki()
                line.GetType.GetProperty("Indent", Vse).SetValue(line, Math.Max(value, 0))
            Next
            GetType(TextBoxBase).GetMethod("CalculateDocument", Vse).Invoke(Me, Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Mono's own SelectionBackColor only keeps the value; its document draws a back colour per
    ''' run. Set on the selection's runs, read from its first letter's (on an empty line, the
    ''' line's first run's).
    ''' </summary>
    Public Shadows Property SelectionBackColor As Color
        Get
            Dim start = Pole(Pole(Me, "document"), "selection_start")
            Dim line = Pole(start, "line")
            Return If(line.GetType.GetMethod("FindTag", Vse).Invoke(line, {Pole(start, "pos") + 1}), Pole(line, "tags")).BackColor
        End Get
        Set(ByVal value As Color)
            Dim doc = Pole(Me, "document"), first = Pole(doc, "selection_start"), last = Pole(doc, "selection_end")
            Dim format = doc.GetType.GetMethod("FormatText", Vse)
            format.Invoke(doc, {Pole(first, "line"), Pole(first, "pos") + 1, Pole(last, "line"), Pole(last, "pos") + 1, Nothing, Color.Empty, value,
                          [Enum].Parse(format.GetParameters.Last.ParameterType, "BackColor")})
            GetType(TextBoxBase).GetMethod("CalculateDocument", Vse).Invoke(Me, Nothing)
        End Set
    End Property

    Public Shadows Property Rtf As String
        Get
            Return RtfOf(0, TextLength)
        End Get
        Set(ByVal value As String)
            MyBase.Rtf = value
        End Set
    End Property

    ''' <summary>
    ''' A part of the text as RTF: its fonts, sizes, styles, colours and each paragraph's alignment
    ''' and indent (in twips, 15 to a pixel).
    ''' </summary>
    Private Function RtfOf(ByVal start As Integer, ByVal length As Integer) As String
        Dim fonts As New List(Of String), colors As New List(Of Color)
        Dim body As New StringBuilder, format = "", paragraph = True
        Dim selStart = SelectionStart, selLength = SelectionLength
        For i = start To start + length - 1
            [Select](i, 1)
            If paragraph Then body.Append("\pard" & {"\ql", "\qr", "\qc"}(SelectionAlignment) & "\li" & SelectionIndent * 15) : format = ""
            Dim f = SelectionFont
            If Not fonts.Contains(f.Name) Then fonts.Add(f.Name)
            If Not colors.Contains(SelectionColor) Then colors.Add(SelectionColor)
            Dim now = "\f" & fonts.IndexOf(f.Name) & "\fs" & CInt(f.Size * 2) & If(f.Bold, "\b", "\b0") & If(f.Italic, "\i", "\i0") &
                If(f.Underline, "\ul", "\ulnone") & If(f.Strikeout, "\strike", "\strike0") & "\cf" & (colors.IndexOf(SelectionColor) + 1)
            If now <> format Then body.Append(now & " ") : format = now
            Dim c = Text(i)
            paragraph = c = vbLf
            If paragraph Then
                body.Append("\par" & vbCrLf)
            ElseIf "\{}".Contains(c) Then
                body.Append("\" & c)
            Else
                body.Append(If(AscW(c) > 127, "\u" & CShort(AscW(c) - If(AscW(c) > 32767, 65536, 0)) & "?", c))
            End If
        Next
        [Select](selStart, selLength)
        Return "{\rtf1\ansi\deff0{\fonttbl" & String.Concat(fonts.Select(Function(n, k) "{\f" & k & " " & n & ";}")) & "}{\colortbl;" &
            String.Concat(colors.Select(Function(c) "\red" & c.R & "\green" & c.G & "\blue" & c.B & ";")) & "}" & body.ToString & "}"
    End Function

    Public Shadows Sub Copy()
        Dim data As New DataObject(DataFormats.UnicodeText, SelectedText)
        data.SetData(DataFormats.Rtf, RtfOf(SelectionStart, SelectionLength))
        Clipboard.SetDataObject(data)
    End Sub

    Public Shadows Sub Cut()
        Copy()
        SelectedText = ""
    End Sub
End Class

Public Class runMM
    Inherits MenuStrip
    Public ReadOnly Property MyObj As New Props(Me)
    Public ReadOnly Property Props As Props = MyObj
End Class

Public Class runTPl
    Inherits ToolStrip
    Public ReadOnly Property MyObj As New Props(Me)
    Public ReadOnly Property Props As Props = MyObj

    Public Sub New()
        MyBase.New()
    End Sub
End Class

''' <summary>
''' An item of a menu or of a tool bar.
''' </summary>
Public Class runMMs
    Inherits ToolStripMenuItem
    Public ReadOnly Property MyObj As New Props(Me)
    Public ReadOnly Property Props As Props = MyObj
End Class

Public Class runB
    Inherits Button
    Public ReadOnly Property MyObj As New Props(Me)
    Public ReadOnly Property Props As Props = MyObj
End Class

Public Class runLb
    Inherits Label
    Public ReadOnly Property MyObj As New Props(Me)
    Public ReadOnly Property Props As Props = MyObj
End Class

Public Class runP
    Inherits Panel
    Public ReadOnly Property MyObj As New Props(Me)
    Public ReadOnly Property Props As Props = MyObj
End Class

Public Class runPb
    Inherits PictureBox
    Public ReadOnly Property MyObj As New Props(Me)
    Public ReadOnly Property Props As Props = MyObj
End Class

Public Class runTB
    Inherits TextBox
    Public ReadOnly Property MyObj As New Props(Me)
    Public ReadOnly Property Props As Props = MyObj
End Class

Public Class runTm
    Inherits Timer
    Public ReadOnly Property MyObj As New Props(Me)
    Public ReadOnly Property Props As Props = MyObj
End Class

''' <summary>
''' A table of text cells; its rows are also kept as the text that Props.Rows gives and takes.
''' </summary>
Public Class runTl
    Inherits DataGridView
    Public ReadOnly Property MyObj As New Props(Me)
    Public ReadOnly Property Props As Props = MyObj
    Public TextRows As String = ""
    Private Shared ReadOnly Yacheika As New Regex("\G\s*([,|])\s*""(.*?)""(?=\s*(?:[,|]|$))", RegexOptions.Singleline)
    Private ReadOnly Kraska As Stopwatch = Stopwatch.StartNew
    Private WithEvents Pozzhe As New Timer With {.Interval = 200}

    ''' <summary>
    ''' While rows keep coming, the table is painted at most five times a second, and once more
    ''' when they stop: a listing of thousands of rows would otherwise spend its time painting.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If Pozzhe.Enabled AndAlso Kraska.ElapsedMilliseconds < 200 Then Return
        Kraska.Restart()
        MyBase.OnPaint(e)
    End Sub

    Private Sub Pozzhe_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Pozzhe.Tick
        Pozzhe.Stop()
        Invalidate()
    End Sub

    Public Sub SetRows(ByVal value As String)
        If Not value.StartsWith(TextRows) OrElse TextRows = "" Then
            Rows.Clear()
            TextRows = ""
        End If
        Dim cells As New List(Of String)
        For Each m As Match In Yacheika.Matches(value.Substring(TextRows.Length))
            If m.Groups(1).Value = "," AndAlso cells.Count > 0 Then
                Rows.Add(cells.ToArray)
                cells.Clear()
            End If
            cells.Add(m.Groups(2).Value)
        Next
        If cells.Count > 0 Then Rows.Add(cells.ToArray)
        TextRows = value
        Pozzhe.Stop()
        Pozzhe.Start()
    End Sub
End Class

''' <summary>
''' A memory: one value kept under the object's name.
''' </summary>
Public Class runM
    Public Value As Object = ""
    Public ReadOnly Property MyObj As New Props(Me)
    Public ReadOnly Property Props As runM = Me
End Class
