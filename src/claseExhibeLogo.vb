''' <summary>
''' The company logo that the forms show: the image file that modLogoChico names, or a blank picture
''' where there is none.
''' </summary>
Public Class claseExhibeLogo
    Public clase_imgLogo As Image

    Public Sub clase_ExhibeLogo()
        If modLogoChico <> "" AndAlso IO.File.Exists(modLogoChico) Then
            clase_imgLogo = Image.FromFile(modLogoChico)
        Else
            clase_imgLogo = New Bitmap(1, 1)
        End If
    End Sub
End Class
