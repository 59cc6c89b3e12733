''' <summary>
''' Checks the conversion of an amount to Spanish words. Texto sets the amount and the currency
''' letter ("P" or "D"), clears the output string, runs Clase_ConvierteImporteAtexto and returns
''' Clase_StrImporte. The cases cover singular and plural units, the apocopated "VEINTIUN" and
''' "CIENTO UN", thousands, millions with "DE", and rounding of fractions of a cent.
''' </summary>
Public Class ImporteAtextoTests

    Private Function Texto(ByVal dblImporte As Double, ByVal strMoneda As String) As String
        Dim cla As New claseImporteAtexto
        cla.Clase_DblImporte = dblImporte
        cla.Clase_StrImporte = ""
        cla.Clase_StrMoneda = strMoneda
        cla.Clase_ConvierteImporteAtexto()
        Return cla.Clase_StrImporte
    End Function

    <Fact>
    Public Sub ImporteEnLetras_PesosYDolares()
        Assert.Equal("(CERO PESOS 50/100", Texto(0.5, "P"))
        Assert.Equal("(UN PESO 00/100", Texto(1, "P"))
        Assert.Equal("(VEINTIUN PESOS 10/100", Texto(21.1, "P"))
        Assert.Equal("(CIEN PESOS 00/100", Texto(100, "P"))
        Assert.Equal("(CIENTO UN PESOS 99/100", Texto(101.99, "P"))
        Assert.Equal("(MIL DOSCIENTOS TREINTA Y CUATRO PESOS 56/100", Texto(1234.56, "P"))
        Assert.Equal("(QUINIENTOS CUARENTA Y CINCO MIL SETECIENTOS NOVENTA DOLARES 01/100", Texto(545790.01, "D"))
        Assert.Equal("(UN MILLON DE PESOS 00/100", Texto(1000000, "P"))
        Assert.Equal("(DOS MILLONES CIEN MIL SEISCIENTOS DIECISEIS DOLARES 00/100", Texto(2100616, "D"))
        ' 0.999 rounds up to a whole unit, so it reads "UN DOLAR 00/100" rather than zero dollars
        ' and 99 or 100 cents.
        Assert.Equal("(UN DOLAR 00/100", Texto(0.999, "D"))
    End Sub
End Class
