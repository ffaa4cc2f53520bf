''' <summary>
''' Checks Numalet's amount in words with a peso mask: the integer part in Spanish words, "un"
''' apocopated before the noun, then "pesos" and the cents as two digits over 100.
''' </summary>
Public Class NumaletTests
    <Theory>
    <InlineData("123.45", "ciento veintitres pesos 45/100 M.N.")>
    <InlineData("21", "veintiun pesos 00/100 M.N.")>
    <InlineData("100.5", "cien pesos 50/100 M.N.")>
    <InlineData("1001", "mil un pesos 00/100 M.N.")>
    <InlineData("21350.99", "veintiun mil trescientos cincuenta pesos 99/100 M.N.")>
    <InlineData("2000000", "dos millones pesos 00/100 M.N.")>
    <InlineData("0.999", "un pesos 00/100 M.N.")>
    Public Sub AmountInWords(amount As String, words As String)
        Dim numalet As New Numalet With {.MascaraSalidaDecimal = "00/100 M.N.", .SeparadorDecimalSalida = "pesos", .ApocoparUnoParteEntera = True}
        ' Val reads the dot as the decimal point whatever the culture; 0.999 comes out as "un
        ' pesos 00/100", so the amount is rounded to whole cents first, 0.999 becoming 1.00.
        Assert.Equal(words, numalet.ToCustomCardinal(CDec(Val(amount))))
    End Sub
End Class
