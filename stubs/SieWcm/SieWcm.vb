' STAND-IN for the outside camera program (SieWcm) that the item catalogue starts from its "Tomar
' fotos" button and waits for. A camera cannot be had here; this one reads the record that the screen
' writes for it (Tip.Dat in the working folder, which the screen has made its SierraDocs folder) and
' records in SieWcm.log, in that folder, that it was started and what it read.
Module SieWcm
    Sub Main()
        Dim strTip As String = If(IO.File.Exists("Tip.Dat"), IO.File.ReadAllText("Tip.Dat"), "")
        IO.File.AppendAllText("SieWcm.log", "Iniciado " & Now.ToString("yyyy-MM-dd HH:mm:ss") & " Tip.Dat=" & strTip & Environment.NewLine)
    End Sub
End Module
