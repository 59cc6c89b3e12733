''' <summary>The item's picture (modImagen) at full size, titled with its file name (modstrImagen).</summary>
Public Class frmPre_MaxImg
    Inherits System.Windows.Forms.Form

    Friend picImagen As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom}

    Public Sub New()
        MyBase.New()
        Controls.Add(picImagen)
        ClientSize = New Size(640, 480)
        StartPosition = FormStartPosition.CenterScreen
    End Sub

    Private Sub frmPre_MaxImg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "Imagen - " & modstrImagen
        picImagen.Image = modImagen
    End Sub
End Class
