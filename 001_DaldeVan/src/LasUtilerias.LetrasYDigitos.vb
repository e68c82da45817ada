' Turns a given name and two surnames into the letter prefixes, check characters and two-character
' suffix of the keys the code calls CURP and RFC. QuitaExtraNomRFC cleans the three name parts by
' removing listed words and characters and shortening a leading CH or LL. It leaves its results in
' the module fields NombreTemp, ApellidoPaternoTemp and ApellidoMaternoTemp. ArmaCURP and ArmaRFC
' join letters from the name parts with a date string, and QuitaProhibidas and QuitaProhibidaRFC
' overwrite one letter when the first four spell a listed word. DigitoVerificador and
' DigitoVerificadorRFC compute a check character from a finished key, while HomoclaveRFC derives
' two characters from the full name.
Partial Public Module LasUtilerias

    ''' <summary>
    ''' Cleans the three name parts. The parameters are ByVal, so results leave only through the
    ''' module fields set at the end. Replace compares in binary mode by default, so the word lists
    ''' and the CH/LL tests match only text in the same case.
    ''' </summary>
    Private Sub QuitaExtraNomRFC(ByVal Nombre As String, ByVal ApellidoPaterno As String,
                                 ByVal ApellidoMaterno As String)
        Dim intIndice As Integer
        Dim intIndice1 As Integer
        ' Each entry of strArOtrasPalab is removed wherever it occurs in Nombre, even inside a
        ' longer word, since Replace matches substrings.
        If Nombre.Split(" "c).Length > 0 Then
            For intIndice = LBound(strArOtrasPalab) To UBound(strArOtrasPalab)
                Nombre = Replace(Nombre, strArOtrasPalab(intIndice), "")
            Next
        End If
        ' Characters in strArCarEsp become spaces in all three parts, while those in strArCarEspec
        ' are deleted outright. Both loops run before the space-position tests, so the spaces they
        ' add already count there.
        For intIndice1 = LBound(strArCarEsp) To UBound(strArCarEsp)
            Nombre = Replace(Nombre, strArCarEsp(intIndice1), " ")
            ApellidoPaterno = Replace(ApellidoPaterno, strArCarEsp(intIndice1), " ")
            ApellidoMaterno = Replace(ApellidoMaterno, strArCarEsp(intIndice1), " ")
        Next
        For intIndice1 = LBound(strArCarEspec) To UBound(strArCarEspec)
            Nombre = Replace(Nombre, strArCarEspec(intIndice1), "")
            ApellidoPaterno = Replace(ApellidoPaterno, strArCarEspec(intIndice1), "")
            ApellidoMaterno = Replace(ApellidoMaterno, strArCarEspec(intIndice1), "")
        Next
        ' InStr gives the 1-based position of the first space, or 0 when there is none, so a
        ' single word with no space falls into this <= 2 branch. The tests run in sequence on the
        ' updated string, so a removal that moves the first space, say from 3 to 5, lets the
        ' strArPalab05 list run as well.
        If InStr(Nombre, " ") <= 2 Then
            For intIndice = LBound(strArPalab02) To UBound(strArPalab02)
                Nombre = Replace(Nombre, strArPalab02(intIndice), "")
            Next
        End If
        If InStr(Nombre, " ") = 3 Then
            For intIndice = LBound(strArPalab03) To UBound(strArPalab03)
                Nombre = Replace(Nombre, strArPalab03(intIndice), "")
            Next
        End If
        If InStr(Nombre, " ") = 4 Then
            For intIndice = LBound(strArPalab04) To UBound(strArPalab04)
                Nombre = Replace(Nombre, strArPalab04(intIndice), "")
            Next
        End If
        If InStr(Nombre, " ") = 5 Then
            For intIndice = LBound(strArPalab05) To UBound(strArPalab05)
                Nombre = Replace(Nombre, strArPalab05(intIndice), "")
            Next
        End If
        If InStr(Nombre, " ") = 6 Then
            For intIndice = LBound(strArPalab06) To UBound(strArPalab06)
                Nombre = Replace(Nombre, strArPalab06(intIndice), "")
            Next
        End If
        If InStr(Nombre, " ") = 7 Then
            For intIndice = LBound(strArPalab07) To UBound(strArPalab07)
                Nombre = Replace(Nombre, strArPalab07(intIndice), "")
            Next
        End If
        ' Same first-space selection as for Nombre, applied to the paternal surname.
        If InStr(ApellidoPaterno, " ") <= 2 Then
            For intIndice = LBound(strArPalab02) To UBound(strArPalab02)
                ApellidoPaterno = Replace(ApellidoPaterno, strArPalab02(intIndice), "")
            Next
        End If
        If InStr(ApellidoPaterno, " ") = 3 Then
            For intIndice = LBound(strArPalab03) To UBound(strArPalab03)
                ApellidoPaterno = Replace(ApellidoPaterno, strArPalab03(intIndice), "")
            Next
        End If
        If InStr(ApellidoPaterno, " ") = 4 Then
            For intIndice = LBound(strArPalab04) To UBound(strArPalab04)
                ApellidoPaterno = Replace(ApellidoPaterno, strArPalab04(intIndice), "")
            Next
        End If
        If InStr(ApellidoPaterno, " ") = 5 Then
            For intIndice = LBound(strArPalab05) To UBound(strArPalab05)
                ApellidoPaterno = Replace(ApellidoPaterno, strArPalab05(intIndice), "")
            Next
        End If
        If InStr(ApellidoPaterno, " ") = 6 Then
            For intIndice = LBound(strArPalab06) To UBound(strArPalab06)
                ApellidoPaterno = Replace(ApellidoPaterno, strArPalab06(intIndice), "")
            Next
        End If
        If InStr(ApellidoPaterno, " ") = 7 Then
            For intIndice = LBound(strArPalab07) To UBound(strArPalab07)
                ApellidoPaterno = Replace(ApellidoPaterno, strArPalab07(intIndice), "")
            Next
        End If
        ' Same first-space selection again, applied to the maternal surname.
        If InStr(ApellidoMaterno, " ") <= 2 Then
            For intIndice = LBound(strArPalab02) To UBound(strArPalab02)
                ApellidoMaterno = Replace(ApellidoMaterno, strArPalab02(intIndice), "")
            Next
        End If
        If InStr(ApellidoMaterno, " ") = 3 Then
            For intIndice = LBound(strArPalab03) To UBound(strArPalab03)
                ApellidoMaterno = Replace(ApellidoMaterno, strArPalab03(intIndice), "")
            Next
        End If
        If InStr(ApellidoMaterno, " ") = 4 Then
            For intIndice = LBound(strArPalab04) To UBound(strArPalab04)
                ApellidoMaterno = Replace(ApellidoMaterno, strArPalab04(intIndice), "")
            Next
        End If
        If InStr(ApellidoMaterno, " ") = 5 Then
            For intIndice = LBound(strArPalab05) To UBound(strArPalab05)
                ApellidoMaterno = Replace(ApellidoMaterno, strArPalab05(intIndice), "")
            Next
        End If
        If InStr(ApellidoMaterno, " ") = 6 Then
            For intIndice = LBound(strArPalab06) To UBound(strArPalab06)
                ApellidoMaterno = Replace(ApellidoMaterno, strArPalab06(intIndice), "")
            Next
        End If
        If InStr(ApellidoMaterno, " ") = 7 Then
            For intIndice = LBound(strArPalab07) To UBound(strArPalab07)
                ApellidoMaterno = Replace(ApellidoMaterno, strArPalab07(intIndice), "")
            Next
        End If

        'Quitar más palabras
        If Len(Nombre) > 0 Then
            If Nombre.Split(" "c).Length > 0 Then
                For intIndice = LBound(strArPalabras) To UBound(strArPalabras)
                    Nombre = Replace(Nombre, strArPalabras(intIndice), "")
                Next
            End If
        End If
        ' Len of Nothing is 0, so a missing surname ends this block as an empty string and the
        ' later Left calls yield "".
        If Len(ApellidoPaterno) > 0 Then
            If ApellidoPaterno.Split(" "c).Length > 0 Then
                For intIndice = LBound(strArPalabras) To UBound(strArPalabras)
                    ApellidoPaterno = Replace(ApellidoPaterno, strArPalabras(intIndice), "")
                Next
            End If
        Else
            ApellidoPaterno = ""
        End If
        If Len(ApellidoMaterno) > 0 Then
            If ApellidoMaterno.Split(" "c).Length > 0 Then
                For intIndice = LBound(strArPalabras) To UBound(strArPalabras)
                    ApellidoMaterno = Replace(ApellidoMaterno, strArPalabras(intIndice), "")
                Next
            End If
        Else
            ApellidoMaterno = ""
        End If

        'Modificar digrafos
        Select Case Left(Nombre, 2)
            Case "CH"
                Nombre = Replace(Nombre, "CH", "C", 1, 1)
            Case "LL"
                Nombre = Replace(Nombre, "LL", "L", 1, 1)
        End Select

        Select Case Left(ApellidoPaterno, 2)
            Case "CH"
                ApellidoPaterno = Replace(ApellidoPaterno, "CH", "C", 1, 1)
            Case "LL"
                ApellidoPaterno = Replace(ApellidoPaterno, "LL", "L", 1, 1)
        End Select

        Select Case Left(ApellidoMaterno, 2)
            Case "CH"
                ApellidoMaterno = Replace(ApellidoMaterno, "CH", "C", 1, 1)
            Case "LL"
                ApellidoMaterno = Replace(ApellidoMaterno, "LL", "L", 1, 1)
        End Select

        ' These module fields are the procedure's only output; Trim drops spaces that the removals
        ' left at the ends.
        NombreTemp = Trim(Nombre)
        ApellidoPaternoTemp = Trim(ApellidoPaterno)
        ApellidoMaternoTemp = Trim(ApellidoMaterno)
    End Sub

    ''' <summary>
    ''' Entries are four letters each followed by "*", so a four-letter prefix plus "*" can match
    ''' only a whole entry. On a match the second character becomes "X", so "BACA..." turns into
    ''' "BXCA...". Because strCURP is ByRef, the caller's variable changes as well as the return
    ''' value.
    ''' </summary>
    Private Function QuitaProhibidas(ByRef strCURP As String) As String
        Dim strPalProhib As String = "BACA*BAKA*BATO*BOFE*BUEI*BUEY*CACA*CACO*CAGA*"
        strPalProhib &= "CAGO*CAKA*CAKO*COGE*COGI*COJA*COJE*"
        strPalProhib &= "COJI*COJO*COLA*CULO*FALO*FETO*FOCA*"
        strPalProhib &= "GATA*GETA*GUEI*GUEY*JETA*JOTO*KACA*"
        strPalProhib &= "KACO*KAGA*KAGO*KAKA*KAKO*KOGE*KOGI*"
        strPalProhib &= "KOJA*KOJE*KOJI*KOJO*KOLA*KULO*LILO*"
        strPalProhib &= "LOBA*LOCA*LOCO*LOKA*RAJA*RUCA*RANA*"
        strPalProhib &= "LOKO*LORA*LORO*MALA*MAMA*MAME*MAMO*"
        strPalProhib &= "MEAR*MEAS*MEON*MIAR*MION*MOCO*MOKO*"
        strPalProhib &= "MULA*MULO*NACA*NACO*PEDA*PEDO*PENE*"
        strPalProhib &= "PIPI*PITO*POPO*PUTA*PUTO*QULO*RATA*"
        strPalProhib &= "ROBA*ROBE*ROBO*RUIN*SAPO*SENO*SOPE*"
        strPalProhib &= "TETA*VACA*VAKA*VAGA*VAGO*VUEI*VUEY*WUEI*WUEY*"
        If InStr(strPalProhib, Left(strCURP, 4) & "*") > 0 Then
            Mid(strCURP, 2, 1) = "X"
        End If
        Return strCURP
    End Function

    ''' <summary>
    ''' Uses the same list and match as QuitaProhibidas, but replaces the fourth character, so a
    ''' prefix "BUEY" becomes "BUEX".
    ''' </summary>
    Private Function QuitaProhibidaRFC(ByRef strRFC As String) As String
        Dim strPalProhib As String = "BACA*BAKA*BATO*BOFE*BUEI*BUEY*CACA*CACO*CAGA*"
        strPalProhib &= "CAGO*CAKA*CAKO*COGE*COGI*COJA*COJE*"
        strPalProhib &= "COJI*COJO*COLA*CULO*FALO*FETO*FOCA*"
        strPalProhib &= "GATA*GETA*GUEI*GUEY*JETA*JOTO*KACA*"
        strPalProhib &= "KACO*KAGA*KAGO*KAKA*KAKO*KOGE*KOGI*"
        strPalProhib &= "KOJA*KOJE*KOJI*KOJO*KOLA*KULO*LILO*"
        strPalProhib &= "LOBA*LOCA*LOCO*LOKA*RAJA*RUCA*RANA*"
        strPalProhib &= "LOKO*LORA*LORO*MALA*MAMA*MAME*MAMO*"
        strPalProhib &= "MEAR*MEAS*MEON*MIAR*MION*MOCO*MOKO*"
        strPalProhib &= "MULA*MULO*NACA*NACO*PEDA*PEDO*PENE*"
        strPalProhib &= "PIPI*PITO*POPO*PUTA*PUTO*QULO*RATA*"
        strPalProhib &= "ROBA*ROBE*ROBO*RUIN*SAPO*SENO*SOPE*"
        strPalProhib &= "TETA*VACA*VAKA*VAGA*VAGO*VUEI*VUEY*WUEI*WUEY*"

        If InStr(strPalProhib, Left(strRFC, 4) & "*") > 0 Then
            Mid(strRFC, 4, 1) = "X"
        End If

        Return strRFC
    End Function

    ''' <summary>
    ''' Joins the first letter of the paternal surname, its first later vowel, the first letters of
    ''' the maternal surname and the given name, then strFecha unchanged. For example "GOMEZ",
    ''' "LOPEZ", "ANA" and "900101" give "GOLA900101". The ByRef parameters are only read.
    ''' </summary>
    Private Function ArmaCURP(ByRef Nombre As String, ByRef ApellidoPaterno As String,
                              ByRef ApellidoMaterno As String, ByVal strFecha As String) As String

        Dim strVocales As String
        Dim LetraPaterno As String
        Dim VocalPaterno As String
        Dim LetraMaterno As String
        Dim LetraNombre As String
        Dim L As Integer

        strVocales = "AEIOU"
        VocalPaterno = ""

        'Saca la Letra 1ª del apellido Paterno
        If Left(ApellidoPaterno, 1) = "Ñ" Then
            LetraPaterno = "X"
        Else
            LetraPaterno = Left(ApellidoPaterno, 1)
        End If

        'Saca la Vocal en el Apellido Paterno
        For L = 2 To Len(ApellidoPaterno)
            If InStr(strVocales, Mid(ApellidoPaterno, L, 1)) > 0 Then
                VocalPaterno = Mid(ApellidoPaterno, L, 1)
                Exit For
            End If
        Next L
        If VocalPaterno = "" Then VocalPaterno = "X"

        'Saca la letra 1ª del apellido Materno o X
        If Left(ApellidoMaterno, 1) = "Ñ" Then
            LetraMaterno = "X"
        Else
            LetraMaterno = Left(ApellidoMaterno, 1)
        End If

        'Saca la letra 1ª del nombre o X
        If Left(Nombre, 1) = "Ñ" Then
            LetraNombre = "X"
        Else
            LetraNombre = Left(Nombre, 1)
        End If

        ArmaCURP = LetraPaterno & VocalPaterno & LetraMaterno & LetraNombre & strFecha

    End Function

    ''' <summary>
    ''' Joins letters the same way as ArmaCURP: "PEREZ", "SOTO", "JUAN" give "PESJ" followed by
    ''' strFecha.
    ''' </summary>
    Private Function ArmaRFC(ByRef Nombre As String, ByRef ApellidoPaterno As String,
                             ByRef ApellidoMaterno As String, ByVal strFecha As String) As String
        Dim strVocales As String
        Dim VocalPaterno As String
        Dim L As Integer

        strVocales = "AEIOU"
        VocalPaterno = ""

        'Saca la Vocal en el Apellido Paterno
        For L = 2 To Len(ApellidoPaterno)
            If InStr(strVocales, Mid(ApellidoPaterno, L, 1)) > 0 Then
                VocalPaterno = Mid(ApellidoPaterno, L, 1)
                Exit For
            End If
        Next L

        ' Unlike ArmaCURP, Ñ is not turned into X and no "X" replaces a missing vowel, so an empty
        ' VocalPaterno shortens the prefix.
        ArmaRFC = Left(ApellidoPaterno, 1) & VocalPaterno & Left(ApellidoMaterno, 1) & Left(Nombre, 1) & strFecha

    End Function

    ''' <summary>
    ''' Each character's value is its 1-based position in strPatron ("0" is 1, "A" is 11, "Ñ" is
    ''' 25). Characters not in the pattern count as 0. intArXA holds 18 entries, so strCURP may be
    ''' at most 18 characters long.
    ''' </summary>
    Private Function DigitoVerificador(ByRef strCURP As String) As String
        Dim strPatron As String
        Dim intArXA(17) As Integer
        Dim lngC As Long
        Dim lngSuma As Long
        Dim i, j, k As Integer

        strPatron = "0123456789ABCDEFGHIJKLMNÑOPQRSTUVWXYZ"

        For i = 1 To Len(strCURP)
            For j = 1 To Len(strPatron)
                If Mid(strCURP, i, 1) = Mid(strPatron, j, 1) Then
                    intArXA(i - 1) = j
                End If
            Next j
        Next i

        ' Weights start at 18 on the first character and drop by one per position, so the
        ' seventeenth character is weighted 2.
        For k = 0 To Len(strCURP) - 1
            lngSuma = lngSuma + intArXA(k) * (18 - k)
        Next k

        ' For a nonnegative sum lngC lies in 1..10, and 10 maps to "0". A sum of 123 gives 10 - 3
        ' = 7, so "7". The Else branch returns the number through implicit conversion to String.
        lngC = 10 - (lngSuma Mod 10)
        If lngC = 10 Then
            DigitoVerificador = "0"
        ElseIf lngC > 10 Then
            DigitoVerificador = "A"
        Else
            DigitoVerificador = lngC
        End If

    End Function

    ''' <summary>
    ''' Weights are 14 - i, so the first character gets 13 and the twelfth gets 2. Characters from
    ''' the fourteenth on get zero or negative weight.
    ''' </summary>
    Friend Function DigitoVerificadorRFC(ByRef strRFC As String) As String
        Dim strPatron, strTexto As String
        Dim i, V As Integer
        Dim lngSuma, lngDV As Integer

        strPatron = "0123456789ABCDEFGHIJKLMN&OPQRSTUVWXYZ*Ñ"

        For i = 1 To Len(strRFC)
            strTexto = Mid(strRFC, i, 1)
            ' A space is looked up as "*", the entry after "Z", which is worth 37.
            strTexto = IIf(strTexto = " ", "*", strTexto)
            ' Values here are 0-based: "0" is 0, "A" is 10, "&" is 24, "Ñ" is 38. A character not
            ' found gives -1.
            V = InStr(strPatron, strTexto) - 1
            lngSuma = lngSuma + V * (14 - i)
        Next i

        ' A remainder of 0 gives "0"; otherwise the result is 11 minus the remainder, and 10
        ' becomes "A". A sum of 100 leaves 1, giving 10, so "A"; a sum of 103 leaves 4, giving
        ' "7".
        If lngSuma Mod 11 = 0 Then
            DigitoVerificadorRFC = "0"
        Else
            lngDV = 11 - (lngSuma Mod 11)
            If lngDV > 9 Then
                DigitoVerificadorRFC = "A"
            Else
                DigitoVerificadorRFC = lngDV
            End If
        End If

    End Function

    ''' <summary>
    ''' Joins the paternal surname, maternal surname and given name in that order, separated by
    ''' spaces, then turns the result into two characters.
    ''' </summary>
    Friend Function HomoclaveRFC(ByRef Nombre As String, ByRef ApellidoPaterno As String,
                                  ByRef ApellidoMaterno As String) As String
        Dim strNombre As String
        Dim strLetraN As String
        Dim strLetHom As String
        Dim strDigVer As String
        Dim lngA As Integer
        Dim lngD As Integer
        Dim lngN As Integer
        Dim lngR As Integer
        Dim lngS As Integer
        Dim L As Integer
        Dim L1 As Integer

        strNombre = ApellidoPaterno & " " & ApellidoMaterno & " " & Nombre
        ' Nine digits plus the alphabet without O make 34 characters, matching the divisor 34 used
        ' below.
        strDigVer = "123456789ABCDEFGHIJKLMNPQRSTUVWXYZ"
        ' The leading "0" makes the first pair below read "0" plus the first digit of the first
        ' code.
        strLetraN = "0"

        'Reemplaza la letra por su equivalente decimal de dos dígitos
        For L = 1 To Len(strNombre)
            strLetHom = Mid(strNombre, L, 1)
            Select Case strLetHom
                Case Is = " ", "-", "%", "#"
                    strLetraN = strLetraN & "00"
                Case Is = "&"
                    strLetraN = strLetraN & "10"
                Case Is = "Ñ"
                    strLetraN = strLetraN & "40"
                Case "A" To "I"
                    strLetraN = strLetraN & (Asc(strLetHom) - 54)
                Case "J" To "R"
                    strLetraN = strLetraN & (Asc(strLetHom) - 53)
                Case "S" To "Z"
                    strLetraN = strLetraN & (Asc(strLetHom) - 51)
                Case "0" To "9"
                    strLetraN = strLetraN & Format(strLetHom, "00")
            End Select
        Next L

        'Realiza el proceso de multiplicaciones de la cadena
        'alfanumérica para deducir un valor numérico
        For L = 1 To Len(strLetraN) - 1
            lngD = Val(Mid(strLetraN, L, 2))
            lngN = Val(Mid(strLetraN, L + 1, 1))
            lngA = lngA + (lngD * lngN)
        Next L

        'Toma los 3 últimos dígitos del resultado
        lngS = Val(Right(lngA, 3))
        lngR = Int(lngS / 34)
        L1 = lngS Mod 34
        HomoclaveRFC = Mid(strDigVer, lngR + 1, 1) & Mid(strDigVer, L1 + 1, 1)

    End Function

End Module
