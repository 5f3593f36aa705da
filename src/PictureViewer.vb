''' <summary>
''' A modeless window, titled with the caption, that shows a picture file.
''' </summary>
Public Class PictureViewer
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal CaptionText As String, ByVal PictureFileName As String)
        Dim Picture As New PictureBox
        Me.Text = CaptionText
        Picture.Dock = DockStyle.Fill
        Picture.SizeMode = PictureBoxSizeMode.Zoom
        ' The picture is read through a stream and copied, so the file is not kept open.
        If File.Exists(PictureFileName) Then
            Using Stream As New FileStream(PictureFileName, FileMode.Open, FileAccess.Read)
                Picture.Image = New Bitmap(Image.FromStream(Stream))
            End Using
            Me.ClientSize = Picture.Image.Size
        End If
        Me.Controls.Add(Picture)
    End Sub

End Class
