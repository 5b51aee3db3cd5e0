' Replaces the run-time library of the generated code: its objects, each the Windows Forms class
' whose events the handlers name, with its descriptor MyObj and its Props.
Imports System.Text.RegularExpressions

''' <summary>
''' A window. Created is raised once, when it first appears on screen.
''' </summary>
Public Class runF
    Inherits Form
    Public Shadows Event Created As EventHandler
    Public ReadOnly Property MyObj As New Props(Me)

    Public ReadOnly Property Props As Props
        Get
            Return MyObj
        End Get
    End Property

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        RaiseEvent Created(Me, e)
    End Sub
End Class

Public Class runRT
    Inherits RichTextBox
    Public ReadOnly Property MyObj As New Props(Me)

    Public ReadOnly Property Props As Props
        Get
            Return MyObj
        End Get
    End Property
End Class

Public Class runMM
    Inherits MenuStrip
    Public ReadOnly Property MyObj As New Props(Me)

    Public ReadOnly Property Props As Props
        Get
            Return MyObj
        End Get
    End Property
End Class

Public Class runTPl
    Inherits ToolStrip
    Public ReadOnly Property MyObj As New Props(Me)

    Public Sub New()
        MyBase.New()
    End Sub

    Public ReadOnly Property Props As Props
        Get
            Return MyObj
        End Get
    End Property
End Class

''' <summary>
''' An item of a menu or of a tool bar.
''' </summary>
Public Class runMMs
    Inherits ToolStripMenuItem
    Public ReadOnly Property MyObj As New Props(Me)

    Public ReadOnly Property Props As Props
        Get
            Return MyObj
        End Get
    End Property
End Class

Public Class runB
    Inherits Button
    Public ReadOnly Property MyObj As New Props(Me)

    Public ReadOnly Property Props As Props
        Get
            Return MyObj
        End Get
    End Property
End Class

Public Class runLb
    Inherits Label
    Public ReadOnly Property MyObj As New Props(Me)

    Public ReadOnly Property Props As Props
        Get
            Return MyObj
        End Get
    End Property
End Class

Public Class runP
    Inherits Panel
    Public ReadOnly Property MyObj As New Props(Me)

    Public ReadOnly Property Props As Props
        Get
            Return MyObj
        End Get
    End Property
End Class

Public Class runPb
    Inherits PictureBox
    Public ReadOnly Property MyObj As New Props(Me)

    Public ReadOnly Property Props As Props
        Get
            Return MyObj
        End Get
    End Property
End Class

Public Class runTB
    Inherits TextBox
    Public ReadOnly Property MyObj As New Props(Me)

    Public ReadOnly Property Props As Props
        Get
            Return MyObj
        End Get
    End Property
End Class

Public Class runTm
    Inherits Timer
    Public ReadOnly Property MyObj As New Props(Me)

    Public ReadOnly Property Props As Props
        Get
            Return MyObj
        End Get
    End Property
End Class

''' <summary>
''' A table of text cells; its rows are also kept as the text that Props.Rows gives and takes.
''' </summary>
Public Class runTl
    Inherits DataGridView
    Public ReadOnly Property MyObj As New Props(Me)
    Public TextRows As String = ""
    Private Shared ReadOnly Yacheika As New Regex("\G\s*([,|])\s*""(.*?)""(?=\s*(?:[,|]|$))", RegexOptions.Singleline)

    Public ReadOnly Property Props As Props
        Get
            Return MyObj
        End Get
    End Property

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
    End Sub
End Class

''' <summary>
''' A memory: one value kept under the object's name.
''' </summary>
Public Class runM
    Public Value As Object = ""
    Public ReadOnly Property MyObj As New Props(Me)

    Public ReadOnly Property Props As runM
        Get
            Return Me
        End Get
    End Property
End Class
