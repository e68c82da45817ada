''' <summary>
''' The calculations behind the RFC, age and NSS worksheet functions of LasUtilerias. Its members
''' are Friend, so Excel-DNA does not offer them as worksheet functions of their own.
''' </summary>
Public Module MasUtilerias

    ''' <summary>
    ''' Age of a person from characters 5 to 10 of the RFC (yyMMdd): 1 the years, 2 the whole
    ''' months past the years, 3 the days of the incomplete month.
    ''' </summary>
    Friend Function LaEdadPorElRFC(ByVal RFC As String, ByVal Resultado As Integer) As Integer
        Return TiempoDesde(Mid(Trim(RFC), 5, 6), Resultado)
    End Function

    ''' <summary>
    ''' Age of a company from characters 4 to 9 of its RFC, with the same Resultado as
    ''' LaEdadPorElRFC.
    ''' </summary>
    Friend Function AntiguedPorElRFC(ByVal RFC As String, ByVal Resultado As Integer) As Integer
        Return TiempoDesde(Mid(Trim(RFC), 4, 6), Resultado)
    End Function

    ''' <summary>
    ''' Time from the date yyMMdd to today. The two-digit year falls in this century unless that
    ''' would put it after the current year. A text that is not a date throws, which the
    ''' worksheet functions turn into 0; a Resultado other than 1 to 3 gives 0 as well.
    ''' </summary>
    Private Function TiempoDesde(ByVal strFecha As String, ByVal Resultado As Integer) As Integer
        Dim Hoy As Date = Date.Today
        Dim Ano As Integer = 2000 + CInt(Left(strFecha, 2))
        If Ano > Hoy.Year Then Ano -= 100
        Dim Desde As New Date(Ano, CInt(Mid(strFecha, 3, 2)), CInt(Mid(strFecha, 5, 2)))

        ' Whole months first; the days are those after the last whole month.
        Dim Meses As Integer = (Hoy.Year - Desde.Year) * 12 + Hoy.Month - Desde.Month
        If Desde.AddMonths(Meses) > Hoy Then Meses -= 1
        Select Case Resultado
            Case 1
                Return Meses \ 12
            Case 2
                Return Meses Mod 12
            Case 3
                Return (Hoy - Desde.AddMonths(Meses)).Days
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' RFC of a company: three letters from its name, the date as yyMMdd, the homoclave and the
    ''' check digit. The type of company is cut from the end of the name when it is written there
    ''' too; particles and company words (the word lists of LasUtilerias) give no letter. Three or
    ''' more words give their initials, two words the initial of the first and two letters of the
    ''' second, one word its first three letters.
    ''' </summary>
    Friend Function CalculaRFCPM(ByVal NombrePM As String, ByVal TipoDeSociedad As String,
                                 ByVal InicioOperacionesEl As Date) As String
        Dim Nombre As String = Trim(QuitaAcento(NombrePM))
        Dim Tipo As String = Trim(QuitaAcento(TipoDeSociedad))
        Dim Ignoradas As New List(Of String)
        Dim Palabras As New List(Of String)
        Dim Lista() As String, Palabra As String, Letras As String

        If Tipo <> "" AndAlso Nombre.EndsWith(Tipo) Then
            Nombre = Trim(Left(Nombre, Len(Nombre) - Len(Tipo))).TrimEnd(","c).TrimEnd()
        End If

        For Each Lista In {strArPalab02, strArPalab03, strArPalab04, strArPalab05, strArPalab06,
                           strArPalab07, strArPalab08, strArPalab09, strArPalab12}
            For Each Palabra In Lista
                Ignoradas.AddRange(Split(Trim(Palabra), " "))
            Next
        Next
        Dim Separado As String = Nombre
        For Each Palabra In strArCarEspec.Concat(strArCarEsp)
            Separado = Replace(Separado, Palabra, " ")
        Next
        For Each Palabra In Split(Separado, " ")
            If Palabra <> "" AndAlso Not Ignoradas.Contains(Palabra) Then Palabras.Add(Palabra)
        Next

        Select Case Palabras.Count
            Case 0
                Letras = "XXX"
            Case 1
                Letras = Left(Palabras(0) & "XX", 3)
            Case 2
                Letras = Left(Palabras(0), 1) & Left(Palabras(1) & "X", 2)
            Case Else
                Letras = Left(Palabras(0), 1) & Left(Palabras(1), 1) & Left(Palabras(2), 1)
        End Select

        ' With both surnames empty HomoclaveRFC codes the name alone: the leading spaces add
        ' only zeros to its sum.
        Letras &= Format(InicioOperacionesEl, "yyMMdd") & HomoclaveRFC(Nombre, "", "")
        ' Twelve characters are one fewer than a person's RFC; the check digit counts them behind
        ' a space, as DigitoVerificadorRFC values it.
        Return Letras & DigitoVerificadorRFC(" " & Letras)
    End Function

    ''' <summary>
    ''' Check digit of an IMSS number from its first ten digits (ten or eleven digits may be
    ''' given), by the Luhn rule: the 2nd, 4th, ... digit counts double, a two-digit product as
    ''' the sum of its digits, and the check digit brings the total to a multiple of ten. Any
    ''' other text throws, which the worksheet shows as #VALUE!.
    ''' </summary>
    Friend Function DigVerificNSS(ByVal NSS As String) As Integer
        Dim Suma As Integer = 0, Producto As Integer, i As Integer

        NSS = Trim(NSS)
        If Not (NSS Like "##########" Or NSS Like "###########") Then
            Throw New ArgumentException("El NSS debe tener DIEZ u ONCE dígitos", "NSS")
        End If
        For i = 1 To 10
            Producto = CInt(Mid(NSS, i, 1)) * If(i Mod 2 = 0, 2, 1)
            Suma += Producto \ 10 + Producto Mod 10
        Next
        Return (10 - Suma Mod 10) Mod 10
    End Function

    ''' <summary>
    ''' Respuesta 1 gives the first ten digits with their check digit, 2 the check digit alone.
    ''' </summary>
    Friend Function VerificNSS(ByVal NSS As String, ByVal Respuesta As Integer) As String
        Dim Digito As Integer = DigVerificNSS(NSS)

        Select Case Respuesta
            Case 1
                Return Left(Trim(NSS), 10) & Digito
            Case 2
                Return CStr(Digito)
        End Select
        Throw New ArgumentException("La Respuesta debe ser 1 ó 2", "Respuesta")
    End Function

End Module
