''' <summary>
''' Writes an amount in Spanish words for the receipt: the integer part in words, then
''' SeparadorDecimalSalida, then the cents through MascaraSalidaDecimal, whose leading zeros take the
''' digits. 123.45 with "pesos" and "00/100 M.N." gives "ciento veintitres pesos 45/100 M.N.".
''' </summary>
Public Class Numalet
    Public Property MascaraSalidaDecimal As String = "00/100"
    Public Property SeparadorDecimalSalida As String = "con"
    ''' <summary>
    ''' True ends the integer part in "un" instead of "uno", as in "veintiun pesos".
    ''' </summary>
    Public Property ApocoparUnoParteEntera As Boolean = False

    Private Shared ReadOnly Unidades() As String = {"cero", "uno", "dos", "tres", "cuatro", "cinco", "seis", "siete", "ocho", "nueve",
        "diez", "once", "doce", "trece", "catorce", "quince", "dieciseis", "diecisiete", "dieciocho", "diecinueve",
        "veinte", "veintiuno", "veintidos", "veintitres", "veinticuatro", "veinticinco", "veintiseis", "veintisiete", "veintiocho", "veintinueve"}
    Private Shared ReadOnly Decenas() As String = {"", "", "", "treinta", "cuarenta", "cincuenta", "sesenta", "setenta", "ochenta", "noventa"}
    Private Shared ReadOnly Centenas() As String = {"", "ciento", "doscientos", "trescientos", "cuatrocientos", "quinientos", "seiscientos", "setecientos", "ochocientos", "novecientos"}

    Public Function ToCustomCardinal(numero As Decimal) As String
        Dim digitos As Integer = MascaraSalidaDecimal.Length - MascaraSalidaDecimal.TrimStart("0"c).Length
        Dim valor As Decimal = Math.Round(Math.Abs(numero), digitos)
        Dim entero As Long = Math.Truncate(valor)
        Dim letras As String = Cardinal(entero)
        If ApocoparUnoParteEntera Then letras = Apocopar(letras)
        If numero < 0 Then letras = "menos " & letras
        Dim decimales As Long = (valor - entero) * CDec(10 ^ digitos)
        Return letras & " " & SeparadorDecimalSalida & " " & decimales.ToString.PadLeft(digitos, "0"c) & MascaraSalidaDecimal.Substring(digitos)
    End Function

    Private Shared Function Cardinal(n As Long) As String
        If n < 30 Then Return Unidades(n)
        If n < 100 Then Return Decenas(n \ 10) & If(n Mod 10 = 0, "", " y " & Unidades(n Mod 10))
        If n = 100 Then Return "cien"
        If n < 1000 Then Return Centenas(n \ 100) & If(n Mod 100 = 0, "", " " & Cardinal(n Mod 100))
        If n < 1000000 Then Return If(n \ 1000 = 1, "", Apocopar(Cardinal(n \ 1000)) & " ") & "mil" & If(n Mod 1000 = 0, "", " " & Cardinal(n Mod 1000))
        Return If(n \ 1000000 = 1, "un millon", Apocopar(Cardinal(n \ 1000000)) & " millones") & If(n Mod 1000000 = 0, "", " " & Cardinal(n Mod 1000000))
    End Function

    ''' <summary>
    ''' "uno" at the end becomes "un", as before "mil" or "millones".
    ''' </summary>
    Private Shared Function Apocopar(letras As String) As String
        Return If(letras.EndsWith("uno"), letras.Substring(0, letras.Length - 1), letras)
    End Function
End Class
