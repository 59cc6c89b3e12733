''' <summary>
''' An amount in Spanish words, as an invoice prints it: "(MIL DOSCIENTOS PESOS 50/100". The caller
''' closes it with " M.N.)" or " DLLS)". Clase_StrMoneda "P" names pesos, any other value dollars.
''' </summary>
Public Class claseImporteAtexto
    Public Clase_DblImporte As Double
    Public Clase_StrMoneda As String
    Public Clase_StrImporte As String

    ''' <summary>
    ''' Indexed by value, so entries 1 to 29 are single words and entry 0 is empty; VEINTIUN is the
    ''' form used before a noun, as in VEINTIUN MIL.
    ''' </summary>
    Private Shared ReadOnly Unidades() As String = {"", "UN", "DOS", "TRES", "CUATRO", "CINCO", "SEIS", "SIETE", "OCHO", "NUEVE", _
        "DIEZ", "ONCE", "DOCE", "TRECE", "CATORCE", "QUINCE", "DIECISEIS", "DIECISIETE", "DIECIOCHO", "DIECINUEVE", _
        "VEINTE", "VEINTIUN", "VEINTIDOS", "VEINTITRES", "VEINTICUATRO", "VEINTICINCO", "VEINTISEIS", "VEINTISIETE", "VEINTIOCHO", "VEINTINUEVE"}
    ''' <summary>
    ''' Entries 0 to 2 are empty because values below 30 come from Unidades.
    ''' </summary>
    Private Shared ReadOnly Decenas() As String = {"", "", "", "TREINTA", "CUARENTA", "CINCUENTA", "SESENTA", "SETENTA", "OCHENTA", "NOVENTA"}
    Private Shared ReadOnly Centenas() As String = {"", "CIENTO", "DOSCIENTOS", "TRESCIENTOS", "CUATROCIENTOS", "QUINIENTOS", _
        "SEISCIENTOS", "SETECIENTOS", "OCHOCIENTOS", "NOVECIENTOS"}

    Public Sub Clase_ConvierteImporteAtexto()
        ' The sign is dropped and the amount rounded to cents before it is split, e.g. -1234.567
        ' gives 1234.57, so 1234 whole units and 57 cents.
        Dim decImporte As Decimal = Math.Round(CDec(Math.Abs(Clase_DblImporte)), 2)
        Dim lngEntero As Long = CLng(Math.Floor(decImporte))
        Dim intCentavos As Integer = CInt((decImporte - lngEntero) * 100)
        Dim strLetras As String
        If lngEntero = 0 Then
            strLetras = "CERO"
        Else
            strLetras = Letras(lngEntero)
            ' "UN MILLON DE PESOS": an amount of whole millions takes "DE".
            If lngEntero >= 1000000 AndAlso lngEntero Mod 1000000 = 0 Then strLetras &= " DE"
        End If
        Dim strMoneda As String
        If Clase_StrMoneda = "P" Then
            ' Singular only for exactly one whole unit; zero reads CERO PESOS.
            strMoneda = If(lngEntero = 1, "PESO", "PESOS")
        Else
            strMoneda = If(lngEntero = 1, "DOLAR", "DOLARES")
        End If
        Clase_StrImporte = "(" & strLetras & " " & strMoneda & " " & intCentavos.ToString("00") & "/100"
    End Sub

    Private Shared Function Letras(ByVal lngNum As Long) As String
        Dim strTexto As String = ""
        ' Millions recurse through Letras, while thousands and the rest go through Cientos.
        ' Example: 2001100 gives DOS MILLONES, then 1 thousand as MIL, then 100 as CIEN, so DOS
        ' MILLONES MIL CIEN.
        Dim lngMillones As Long = lngNum \ 1000000
        Dim intMiles As Integer = CInt((lngNum \ 1000) Mod 1000)
        Dim intResto As Integer = CInt(lngNum Mod 1000)
        If lngMillones > 0 Then
            strTexto = If(lngMillones = 1, "UN MILLON", Letras(lngMillones) & " MILLONES")
        End If
        If intMiles > 0 Then
            strTexto &= If(intMiles = 1, " MIL", " " & Cientos(intMiles) & " MIL")
        End If
        If intResto > 0 Then strTexto &= " " & Cientos(intResto)
        ' Trim drops the leading space left when there are no millions.
        Return strTexto.Trim
    End Function

    Private Shared Function Cientos(ByVal intNum As Integer) As String
        ' Only exactly 100 is CIEN; 101 to 199 use CIENTO from Centenas, e.g. 150 gives CIENTO
        ' CINCUENTA.
        If intNum = 100 Then Return "CIEN"
        Dim strTexto As String = Centenas(intNum \ 100)
        Dim intDec As Integer = intNum Mod 100
        If intDec = 0 Then Return strTexto
        ' From 30 up, tens join units with Y, e.g. 45 gives CUARENTA Y CINCO; with no hundreds the
        ' leading space is trimmed at the end.
        If intDec < 30 Then
            strTexto &= " " & Unidades(intDec)
        Else
            strTexto &= " " & Decenas(intDec \ 10)
            If intDec Mod 10 > 0 Then strTexto &= " Y " & Unidades(intDec Mod 10)
        End If
        Return strTexto.Trim
    End Function
End Class
