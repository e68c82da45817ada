''' <summary>
''' Numbers inside a text written in Spanish words, and roman numerals both ways.
''' </summary>
Public Class TradLiter

    ''' <summary>
    ''' Roman values from the largest down. Past 3999 the thousands use Q for 5,000 and Z for
    ''' 10,000, as M, D and C do for the hundreds: 4000 is "MQ", 9000 is "MZ".
    ''' </summary>
    Private ReadOnly intArValores() As Integer = {10000, 9000, 5000, 4000, 1000, 900, 500, 400,
        100, 90, 50, 40, 10, 9, 5, 4, 1}
    Private ReadOnly strArRomanos() As String = {"Z", "MZ", "Q", "MQ", "M", "CM", "D", "CD",
        "C", "XC", "L", "XL", "X", "IX", "V", "IV", "I"}

    ''' <summary>
    ''' Writes in words each natural number (a run of 1 to 14 digits, not part of a decimal or a
    ''' grouped figure) found in the first ten words of the text; the rest stays as it is. The
    ''' words come from TradMoneda's NumLet, so "123" gives "ciento veintitres".
    ''' </summary>
    Public Function TradLiter(ByVal TextoMixto As String) As String
        Dim Moneda As New UtilMonedExTELRARA.TradMoneda
        Dim Palabras() As String = Split(TextoMixto, " ")
        Dim Contadas As Integer = 0
        Dim i As Integer

        For i = 0 To UBound(Palabras)
            If Palabras(i) <> "" Then
                Contadas += 1
                If Contadas > 10 Then Exit For
                Palabras(i) = Regex.Replace(Palabras(i), "(?<![0-9][.,]?)[0-9]{1,14}(?![.,]?[0-9])",
                    Function(Numero As Match) If(Val(Numero.Value) = 0, "cero", Trim(Moneda.NumLet(Val(Numero.Value)))))
            End If
        Next
        Return Join(Palabras, " ")
    End Function

    ''' <summary>
    ''' 1 to 9999; any other value throws, which the worksheet shows as #VALUE!.
    ''' </summary>
    Public Function ConvDecimARom(ByVal Numero As Integer) As String
        Dim Romano As String = ""
        Dim k As Integer

        If Numero < 1 Or Numero > 9999 Then
            Throw New ArgumentOutOfRangeException("Numero", "Solo se convierten valores del 1 al 9999")
        End If
        For k = 0 To UBound(intArValores)
            Do While Numero >= intArValores(k)
                Romano &= strArRomanos(k)
                Numero -= intArValores(k)
            Loop
        Next
        Return Romano
    End Function

    ''' <summary>
    ''' Reads a numeral as ConvDecimARom writes it (upper or lower case). A text that is not such a
    ''' numeral, as "IIII" or "ABC", throws.
    ''' </summary>
    Public Function ConvRomADecim(ByVal Romano As String) As Integer
        Dim Numero As Integer = 0
        Dim i As Integer = 1
        Dim k As Integer

        Romano = UCase(Trim(Romano))
        For k = 0 To UBound(intArValores)
            Do While Mid(Romano, i, Len(strArRomanos(k))) = strArRomanos(k)
                Numero += intArValores(k)
                i += Len(strArRomanos(k))
            Loop
        Next
        ' Only a numeral written the one regular way reads back to the same text.
        If Numero < 1 OrElse Numero > 9999 OrElse ConvDecimARom(Numero) <> Romano Then
            Throw New ArgumentException("No es un número romano del 1 al 9999", "Romano")
        End If
        Return Numero
    End Function

End Class
