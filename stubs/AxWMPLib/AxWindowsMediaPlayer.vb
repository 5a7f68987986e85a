' Stand-in for the Windows Media Player ActiveX control (AxWMPLib.AxWindowsMediaPlayer).
' There is no COM and no media renderer here: this control only keeps the members the
' program uses, reports "Connecting...", then "Playing" on a timer tick, or "Stopped",
' and paints its status and URL as text.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Public Class AxWindowsMediaPlayer
    Inherits Control
    Implements ISupportInitialize

    Private _url As String = ""
    Private _status As String = ""
    Private WithEvents connectTimer As New Timer With {.Interval = 500}

    Public Event StatusChange As EventHandler

    Public Property OcxState As AxHost.State

    Public Property fullScreen As Boolean

    Public ReadOnly Property status As String
        Get
            Return _status
        End Get
    End Property

    Public Property URL As String
        Get
            Return _url
        End Get
        Set(value As String)
            _url = value
            connectTimer.Stop()
            If value = "" Then
                SetStatus("Stopped")
            Else
                SetStatus("Connecting...")
                connectTimer.Start()
            End If
        End Set
    End Property

    Private Sub connectTimer_Tick(sender As Object, e As EventArgs) Handles connectTimer.Tick
        connectTimer.Stop()
        SetStatus("Playing")
    End Sub

    Private Sub SetStatus(value As String)
        _status = value
        Invalidate()
        RaiseEvent StatusChange(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        e.Graphics.Clear(Color.Black)
        TextRenderer.DrawText(e.Graphics, _status & vbCrLf & _url, Font, ClientRectangle, Color.White,
                              TextFormatFlags.WordBreak Or TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class
