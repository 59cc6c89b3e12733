''' <summary>
''' Opens an address or a document with the system's opener: the shell on Windows; elsewhere the
''' desktop's opener, xdg-open (Mono no longer hands a document or an address to it).
''' </summary>
Module modDocumentos

    Public Function Abre_Documento(ByVal strRuta As String) As Process
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then Return Process.Start(strRuta)
        Return Process.Start(New ProcessStartInfo("xdg-open", """" & strRuta & """") With {.UseShellExecute = False})
    End Function
End Module
