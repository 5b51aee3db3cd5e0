' Replaces the run-time library of the generated code: a plain stand-in for the media player, which
' is a renderer. It keeps a playback clock in milliseconds, the volume and the file's name, and reads
' the file's real duration with TagLibSharp; it makes no picture and no sound.
Public Class runMd
    Inherits Control
    Public Shadows Event Created As EventHandler
    Public ReadOnly Property MyObj As New Props(Me)
    Public Volume As Object = 500
    Public TotalPosition As Double
    Private File As String = ""
    Private Nachalo As Double
    Private ReadOnly Chasy As New Stopwatch
    Private Sozdan As Boolean

    Public Sub New()
        BackColor = Color.Black
    End Sub

    Public ReadOnly Property Props As runMd = Me

    ''' <summary>
    ''' Created is raised once, when the player first appears on screen.
    ''' </summary>
    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        MyBase.OnHandleCreated(e)
        If Not Sozdan Then RaiseEvent Created(Me, e)
        Sozdan = True
    End Sub

    ''' <summary>
    ''' A new file is loaded stopped at its start. A file that is no media is played as one of
    ''' length 0, as a renderer plays nothing from it.
    ''' </summary>
    Public Property Filenameplayed As String
        Get
            Return File
        End Get
        Set(ByVal value As String)
            Стопвидео()
            File = value
            TotalPosition = 0
            Try
                Using tags = TagLib.File.Create(value)
                    TotalPosition = Math.Round(tags.Properties.Duration.TotalMilliseconds)
                End Using
            Catch ex As TagLib.UnsupportedFormatException
            Catch ex As TagLib.CorruptFileException
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Within 0…TotalPosition; playback stops at the end.
    ''' </summary>
    Public Property PlayPosition As Object
        Get
            Dim position = Nachalo + Chasy.ElapsedMilliseconds
            If position < TotalPosition Then Return position
            Chasy.Reset()
            Nachalo = TotalPosition
            Return TotalPosition
        End Get
        Set(ByVal value As Object)
            Nachalo = Math.Min(Math.Max(ToDouble(value), 0), TotalPosition)
            If Chasy.IsRunning Then Chasy.Restart() Else Chasy.Reset()
        End Set
    End Property

    ''' <summary>
    ''' The position as minutes:seconds.
    ''' </summary>
    Public ReadOnly Property PlayTime As String
        Get
            Dim seconds = CLng(Math.Floor(PlayPosition / 1000))
            Return seconds \ 60 & ":" & (seconds Mod 60).ToString("00")
        End Get
    End Property

    Public Sub PlayMovie()
        If PlayPosition < TotalPosition Then Chasy.Start()
    End Sub

    Public Sub PauseMovie()
        Nachalo = PlayPosition
        Chasy.Reset()
    End Sub

    ''' <summary>
    ''' Named in lower case: Mono's late binding finds a Cyrillic name only so.
    ''' </summary>
    Public Sub стопвидео()
        Chasy.Reset()
        Nachalo = 0
    End Sub
End Class
