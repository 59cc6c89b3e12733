' STAND-IN for the outside mail program (SieMail.exe) that the second quote screen starts from its
' "Enviar correos" button. The real program cannot be had; this one only records, in SieMail.log
' beside itself, that it was started.
Module SieMail
    Sub Main(ByVal args As String())
        Dim strLog As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SieMail.log")
        IO.File.AppendAllText(strLog, "Iniciado " & Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & String.Join(" ", args) & Environment.NewLine)
    End Sub
End Module
