' Replaces the run-time library of the generated code: the open, save, colour, font and print
' windows. After Showdialog, WasCancel is "Да" when the window was cancelled.
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions

Public MustInherit Class runDialog
    Public WasCancel As String = "Да"
    Public ReadOnly Property MyObj As New Props(Me)
    Public ReadOnly Property Props As Object = Me

    Protected Function Pokazat(ByVal d As CommonDialog) As Boolean
        WasCancel = If(d.ShowDialog() = DialogResult.OK, "Нет", "Да")
        Return WasCancel = "Нет"
    End Function
End Class

Public Class runOD
    Inherits runDialog
    Public Filename As String = ""

    Protected Overridable Function Dialog() As FileDialog
        Return New OpenFileDialog
    End Function

    Public Sub Showdialog()
        Using d = Dialog()
            If Pokazat(d) Then Filename = d.FileName
        End Using
    End Sub
End Class

Public Class runSD
    Inherits runOD

    Protected Overrides Function Dialog() As FileDialog
        Return New SaveFileDialog
    End Function
End Class

Public Class runCD
    Inherits runDialog
    Public Dialogcolor As Color = Color.Black

    Public Sub Showdialog()
        Using d As New ColorDialog With {.Color = Dialogcolor}
            If Pokazat(d) Then Dialogcolor = d.Color
        End Using
    End Sub
End Class

Public Class runFD
    Inherits runDialog
    Public Fontfamily As String = "Arial"
    Public Fontbold As String = "Нет"
    Public Fontitalic As String = "Нет"
    Public Fontunderline As String = "Нет"
    Public Fontstrikeout As String = "Нет"
    Public Fontsize As Object = 10

    Public Sub Showdialog()
        Dim style As FontStyle = If(DaOrNet(Fontbold), FontStyle.Bold, 0) Or If(DaOrNet(Fontitalic), FontStyle.Italic, 0) Or
            If(DaOrNet(Fontunderline), FontStyle.Underline, 0) Or If(DaOrNet(Fontstrikeout), FontStyle.Strikeout, 0)
        Using d As New FontDialog With {.Font = New Font(Fontfamily, CSng(ToDouble(Fontsize)), style)}
            If Pokazat(d) Then
                Fontfamily = d.Font.FontFamily.Name
                Fontbold = If(d.Font.Bold, "Да", "Нет")
                Fontitalic = If(d.Font.Italic, "Да", "Нет")
                Fontunderline = If(d.Font.Underline, "Да", "Нет")
                Fontstrikeout = If(d.Font.Strikeout, "Да", "Нет")
                Fontsize = d.Font.Size
            End If
        End Using
    End Sub
End Class

''' <summary>
''' Prints a text document of its own form, given by its short name: the text in its fonts and
''' colours, wrapped to the page, on as many pages as it takes. The pages are laid out on one
''' measure, so that each printed page holds what the preview shows on it.
''' </summary>
Public Class runPrD
    Inherits runDialog
    Public PrintDocument As String = ""
    Private Kuski As List(Of Tuple(Of String, Font, Color))
    Private Nomer As Integer
    Private Mera As Graphics

    Private Function Dokument() As PrintDocument
        Dim d As New PrintDocument
        AddHandler d.BeginPrint, AddressOf Nachalo
        AddHandler d.PrintPage, AddressOf Stranica
        Return d
    End Function

    Public Sub ShowPrinDialog()
        Using d As New PrintDialog With {.Document = Dokument()}
            If Pokazat(d) Then d.Document.Print()
        End Using
    End Sub

    Public Sub ShowPrevDialog()
        Using d As New PrintPreviewDialog With {.Document = Dokument()}
            d.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Cuts the document into words and spaces, each with the font and colour it has.
    ''' </summary>
    Private Sub Nachalo(ByVal sender As Object, ByVal e As PrintEventArgs)
        Dim rt As RichTextBox = RunProj.GetObjFromUniqName(MyObj.UniqName.Split("."c)(0) & "." & PrintDocument)
        Dim start = rt.SelectionStart, length = rt.SelectionLength
        Kuski = New List(Of Tuple(Of String, Font, Color))
        For Each m As Match In Regex.Matches(rt.Text, "\n|[^\s]+|[^\S\n]+")
            rt.Select(m.Index, 1)
            Kuski.Add(Tuple.Create(m.Value, rt.SelectionFont, rt.SelectionColor))
        Next
        rt.Select(start, length)
        Nomer = 0
        Mera = Graphics.FromImage(New Bitmap(1, 1))
    End Sub

    Private Sub Stranica(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim r = e.MarginBounds
        Dim x As Single = r.Left, y As Single = r.Top, line As Single = 0
        ' Mono's printer Graphics draws in points, while the page's bounds are in hundredths of an
        ' inch, as the preview draws; the same Graphics serves every page.
        If Not CType(sender, PrintDocument).PrintController.IsPreview Then e.Graphics.ResetTransform() : e.Graphics.ScaleTransform(0.72F, 0.72F)
        Do While Nomer < Kuski.Count
            Dim k = Kuski(Nomer)
            Dim w = Mera.MeasureString(k.Item1, k.Item2, PointF.Empty, StringFormat.GenericTypographic).Width
            If k.Item1 = vbLf OrElse (x + w > r.Right AndAlso x > r.Left AndAlso k.Item1.Trim <> "") Then
                x = r.Left
                y += If(line = 0, k.Item2.GetHeight(Mera), line)
                line = 0
                If k.Item1 = vbLf Then Nomer += 1 : Continue Do
            End If
            line = Math.Max(line, k.Item2.GetHeight(Mera))
            If y + line > r.Bottom AndAlso y > r.Top Then
                e.HasMorePages = True
                Return
            End If
            Using b As New SolidBrush(k.Item3)
                e.Graphics.DrawString(k.Item1, k.Item2, b, x, y, StringFormat.GenericTypographic)
            End Using
            x += w
            Nomer += 1
        Loop
    End Sub
End Class
