''' <summary>
''' The small window that says what is being measured while a calibration runs.
''' </summary>
Public Class Measuring
    Inherits System.Windows.Forms.Form

    Private InfoLabel As New Label

    Public Sub New()
        Me.Text = "Measuring"
        Me.ClientSize = New Size(320, 64)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        InfoLabel.Dock = DockStyle.Fill
        InfoLabel.TextAlign = ContentAlignment.MiddleCenter
        Me.Controls.Add(InfoLabel)
    End Sub

    Public Property InfoText() As String
        Get
            Return InfoLabel.Text
        End Get
        Set(ByVal Value As String)
            InfoLabel.Text = Value
        End Set
    End Property

End Class
