' Cleans personal names and builds short letter keys from them. QuitaAcento strips accents and the
' dot after "MA" and "J" and returns the text in uppercase. QuitaExtraNom uses module-level arrays
' of characters and words to strip text from the first name and both surnames, and writes the
' trimmed results to the module fields NombreTemp, ApellidoPaternoTemp and ApellidoMaternoTemp.
' UnApellido and UnApellidoRFC handle the case where exactly one surname has text: they take
' letters from that surname and the first name and append a caller-supplied date string. The key
' builders match only the uppercase letters "AEIOU", A to Z and Ñ, so they fit uppercased input
' such as QuitaAcento's result.
Partial Public Module LasUtilerias

    ''' <summary>
    ''' Builds a three-letter surname part, then the name's first letter, then strFecha. For
    ''' paternal "PEREZ" with name "JUAN" the result is "PEXJ" plus the date. For maternal "LOPEZ"
    ''' with name "ANA" it is "XLOA" plus the date.
    ''' </summary>
    Private Function UnApellido(ByRef Nombre As String, ByRef ApellidoPaterno As String, ByRef ApellidoMaterno As String, strFecha As String) As String
        Dim Vocal As String, strLetAPat As String, strLetAMat As String, sInicial As String,
        Counter As Integer
        Vocal = "AEIOU"
        Dim StrLetNom As String, Inicial As String = ""
        StrLetNom = ""
        ' Select Case True runs the first Case whose condition is True. If both surnames have
        ' text, or neither does, no Case matches and StrLetNom stays empty, so the result is just
        ' the name initial plus the date.
        Select Case True
            Case (Len(ApellidoPaterno) > 0 And Len(ApellidoMaterno) = 0)
                If Left(ApellidoPaterno, 1) = "Ñ" Then
                    strLetAPat = "X"
                Else
                    strLetAPat = Left(ApellidoPaterno, 1)
                End If
                ' The search starts at the second character, so a vowel in the first position is
                ' never taken. Surname "AX" has no later vowel and gets "X", which gives "AXX".
                For Counter = 2 To Len(ApellidoPaterno)
                    If (InStr(Vocal, Mid(ApellidoPaterno, Counter, 1)) > 0) Then
                        Inicial = Mid(ApellidoPaterno, Counter, 1)
                        Exit For
                    End If
                Next
                If Inicial = "" Then
                    Inicial = "X"
                Else
                End If
                ' The missing maternal surname is filled by a trailing "X".
                StrLetNom = strLetAPat & Inicial & "X"
            Case (Len(ApellidoPaterno) = 0 And Len(ApellidoMaterno) > 0)
                If Left(ApellidoMaterno, 1) = "Ñ" Then
                    strLetAMat = "X"
                Else
                    strLetAMat = Left(ApellidoMaterno, 1)
                End If
                For Counter = 2 To Len(ApellidoMaterno)
                    If (InStr(Vocal, Mid(ApellidoMaterno, Counter, 1)) > 0) Then
                        Inicial = Mid(ApellidoMaterno, Counter, 1)
                        Exit For
                    End If
                Next
                If Inicial = "" Then
                    Inicial = "X"
                Else
                End If
                ' The missing paternal surname is filled by a leading "X", so the remaining
                ' surname's letters move one place to the right.
                StrLetNom = "X" & strLetAMat & Inicial
        End Select
        ' A leading Ñ is written as "X". An empty name adds nothing, because Left of an empty
        ' string is empty.
        If Left(Nombre, 1) = "Ñ" Then
            sInicial = "X"
        Else
            sInicial = Left(Nombre, 1)
        End If
        UnApellido = StrLetNom & sInicial & strFecha
    End Function
    ''' <summary>
    ''' Uses the same one-surname rule as UnApellido, but takes two letters from the surname and two
    ''' from the first name, and writes a leading Ñ as "&amp;" instead of "X".
    ''' </summary>
    Private Function UnApellidoRFC(ByRef Nombre As String, ByRef ApellidoPaterno As String, ByRef ApellidoMaterno As String, strFecha As String) As String
        Dim Letras As String, strLetAPat As String, strLetAMat As String, sInicial As String
        Dim Counter As Integer, uLetNom As String
        ' The second character is the next letter of any kind, vowel or not; Ñ and anything
        ' outside A to Z is skipped. Paternal "PEREZ" alone with name "JUAN" gives "PEJU" followed
        ' by the date.
        Letras = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        Dim StrLetNom As String, Inicial As String = ""
        StrLetNom = ""
        Select Case True
            Case (Len(ApellidoPaterno) > 0 And Len(ApellidoMaterno) = 0)
                If Left(ApellidoPaterno, 1) = "Ñ" Then
                    strLetAPat = "&"
                Else
                    strLetAPat = Left(ApellidoPaterno, 1)
                End If
                For Counter = 2 To Len(ApellidoPaterno)
                    If (InStr(Letras, Mid(ApellidoPaterno, Counter, 1)) > 0) Then
                        Inicial = Mid(ApellidoPaterno, Counter, 1)
                        Exit For
                    End If
                Next
                If Inicial = "" Then
                    Inicial = "X"
                Else
                End If
                StrLetNom = strLetAPat & Inicial
            ' Maternal "LOPEZ" alone with name "ANA" gives "LO", then "AN", then the date.
            Case (Len(ApellidoPaterno) = 0 And Len(ApellidoMaterno) > 0)
                If Left(ApellidoMaterno, 1) = "Ñ" Then
                    strLetAMat = "&"
                Else
                    strLetAMat = Left(ApellidoMaterno, 1)
                End If
                For Counter = 2 To Len(ApellidoMaterno)
                    If (InStr(Letras, Mid(ApellidoMaterno, Counter, 1)) > 0) Then
                        Inicial = Mid(ApellidoMaterno, Counter, 1)
                        Exit For
                    End If
                Next
                If Inicial = "" Then
                    Inicial = "X"
                Else
                End If
                StrLetNom = strLetAMat & Inicial
        End Select
        If Left(Nombre, 1) = "Ñ" Then
            uLetNom = "&"
        Else
            uLetNom = Left(Nombre, 1)
        End If
        ' Inicial still holds the surname's second letter at this point. Without this reset, a
        ' name with no later A to Z letter would reuse that letter instead of falling back to "X".
        Inicial = ""
        For Counter = 2 To Len(Nombre)
            If (InStr(Letras, Mid(Nombre, Counter, 1)) > 0) Then
                Inicial = Mid(Nombre, Counter, 1)
                Exit For
            End If
        Next
        If Inicial = "" Then
            Inicial = "X"
        Else
        End If
        sInicial = uLetNom & Inicial
        UnApellidoRFC = StrLetNom & sInicial & strFecha
    End Function
    ''' <summary>
    ''' Because edVocal is ByRef, the caller's variable also receives the replacements. It keeps its
    ''' original case, though; only the return value is uppercased.
    ''' </summary>
    Friend Function QuitaAcento(ByRef edVocal As String) As String
        edVocal = Replace(edVocal, "á", "a")
        edVocal = Replace(edVocal, "é", "e")
        edVocal = Replace(edVocal, "í", "i")
        edVocal = Replace(edVocal, "ó", "o")
        edVocal = Replace(edVocal, "ú", "u")
        edVocal = Replace(edVocal, "ü", "u")
        ' Lowercase forms are replaced first and uppercase forms afterwards. Each Replace hits
        ' every occurrence, including ones in the middle of the text. For example, "MARÍA J."
        ' becomes "MARIA J".
        edVocal = Replace(edVocal, "ma.", "ma")
        edVocal = Replace(edVocal, "j.", "j")
        edVocal = Replace(edVocal, "Á", "A")
        edVocal = Replace(edVocal, "É", "E")
        edVocal = Replace(edVocal, "Í", "I")
        edVocal = Replace(edVocal, "Ó", "O")
        edVocal = Replace(edVocal, "Ú", "U")
        edVocal = Replace(edVocal, "Ü", "U")
        edVocal = Replace(edVocal, "MA.", "MA")
        edVocal = Replace(edVocal, "J.", "J")
        ' The return value comes from UCase, so it is always uppercase, even though edVocal itself
        ' stays mixed case.
        QuitaAcento = UCase(edVocal)
    End Function
    ''' <summary>
    ''' The parameters are passed ByVal, so the caller's strings do not change. The cleaned values
    ''' are available only through the three Temp module fields set at the end.
    ''' </summary>
    Private Sub QuitaExtraNom(Nombre As String, ApellidoPaterno As String, ApellidoMaterno As String)
        Dim Counter As Integer
        If Nombre.Split(" ").Length > 0 Then
            For Counter = LBound(strArOtrasPalab) To UBound(strArOtrasPalab)
                Nombre = Replace(Nombre, strArOtrasPalab(Counter), "")
            Next Counter
        End If
        ' Characters listed in strArCarEsp become spaces. This happens before the first-space
        ' tests below, so those tests see the word breaks these characters create.
        For Counter = LBound(strArCarEsp) To UBound(strArCarEsp)
            Nombre = Replace(Nombre, strArCarEsp(Counter), " ")
            ApellidoPaterno = Replace(ApellidoPaterno, strArCarEsp(Counter), " ")
            ApellidoMaterno = Replace(ApellidoMaterno, strArCarEsp(Counter), " ")
        Next Counter
        ' Characters listed in strArCarEspec become "X" in all three parts.
        For Counter = LBound(strArCarEspec) To UBound(strArCarEspec)
            Nombre = Replace(Nombre, strArCarEspec(Counter), "X")
            ApellidoPaterno = Replace(ApellidoPaterno, strArCarEspec(Counter), "X")
            ApellidoMaterno = Replace(ApellidoMaterno, strArCarEspec(Counter), "X")
        Next Counter
        ' InStr returns the one-based position of the first space, or 0 when there is none. So
        ' this branch covers text with no space, or with a first word of at most one character.
        ' For example, "DE LA ROSA" has its first space at 3 and is handled by the next block
        ' instead.
        If InStr(Nombre, " ") <= 2 Then
            For Counter = LBound(strArPalab02) To UBound(strArPalab02)
                Nombre = Replace(Nombre, strArPalab02(Counter), "")
            Next Counter
        End If
        ' These tests are separate Ifs, not ElseIf. A removal in one block can move the first
        ' space further right, and a later block can then apply its list too. Replace removes
        ' every matching substring, even inside a longer word.
        If InStr(Nombre, " ") = 3 Then
            For Counter = LBound(strArPalab03) To UBound(strArPalab03)
                Nombre = Replace(Nombre, strArPalab03(Counter), "")
            Next Counter
        End If
        If InStr(Nombre, " ") = 4 Then
            For Counter = LBound(strArPalab04) To UBound(strArPalab04)
                Nombre = Replace(Nombre, strArPalab04(Counter), "")
            Next Counter
        End If
        If InStr(Nombre, " ") = 5 Then
            For Counter = LBound(strArPalab05) To UBound(strArPalab05)
                Nombre = Replace(Nombre, strArPalab05(Counter), "")
            Next Counter
        End If
        If InStr(Nombre, " ") = 6 Then
            For Counter = LBound(strArPalab06) To UBound(strArPalab06)
                Nombre = Replace(Nombre, strArPalab06(Counter), "")
            Next Counter
        End If
        If InStr(Nombre, " ") = 7 Then
            For Counter = LBound(strArPalab07) To UBound(strArPalab07)
                Nombre = Replace(Nombre, strArPalab07(Counter), "")
            Next Counter
        End If

        ' The paternal surname goes through the same chain of first-space tests as the name, with
        ' the same arrays.
        If InStr(ApellidoPaterno, " ") <= 2 Then
            For Counter = LBound(strArPalab02) To UBound(strArPalab02)
                ApellidoPaterno = Replace(ApellidoPaterno, strArPalab02(Counter), "")
            Next Counter
        End If
        If InStr(ApellidoPaterno, " ") = 3 Then
            For Counter = LBound(strArPalab03) To UBound(strArPalab03)
                ApellidoPaterno = Replace(ApellidoPaterno, strArPalab03(Counter), "")
            Next Counter
        End If
        If InStr(ApellidoPaterno, " ") = 4 Then
            For Counter = LBound(strArPalab04) To UBound(strArPalab04)
                ApellidoPaterno = Replace(ApellidoPaterno, strArPalab04(Counter), "")
            Next Counter
        End If
        If InStr(ApellidoPaterno, " ") = 5 Then
            For Counter = LBound(strArPalab05) To UBound(strArPalab05)
                ApellidoPaterno = Replace(ApellidoPaterno, strArPalab05(Counter), "")
            Next Counter
        End If
        If InStr(ApellidoPaterno, " ") = 6 Then
            For Counter = LBound(strArPalab06) To UBound(strArPalab06)
                ApellidoPaterno = Replace(ApellidoPaterno, strArPalab06(Counter), "")
            Next Counter
        End If
        If InStr(ApellidoPaterno, " ") = 7 Then
            For Counter = LBound(strArPalab07) To UBound(strArPalab07)
                ApellidoPaterno = Replace(ApellidoPaterno, strArPalab07(Counter), "")
            Next Counter
        End If
        If InStr(ApellidoMaterno, " ") <= 2 Then
            For Counter = LBound(strArPalab02) To UBound(strArPalab02)
                ApellidoMaterno = Replace(ApellidoMaterno, strArPalab02(Counter), "")
            Next Counter
        End If
        If InStr(ApellidoMaterno, " ") = 3 Then
            For Counter = LBound(strArPalab03) To UBound(strArPalab03)
                ApellidoMaterno = Replace(ApellidoMaterno, strArPalab03(Counter), "")
            Next Counter
        End If
        If InStr(ApellidoMaterno, " ") = 4 Then
            For Counter = LBound(strArPalab04) To UBound(strArPalab04)
                ApellidoMaterno = Replace(ApellidoMaterno, strArPalab04(Counter), "")
            Next Counter
        End If
        If InStr(ApellidoMaterno, " ") = 5 Then
            For Counter = LBound(strArPalab05) To UBound(strArPalab05)
                ApellidoMaterno = Replace(ApellidoMaterno, strArPalab05(Counter), "")
            Next Counter
        End If
        If InStr(ApellidoMaterno, " ") = 6 Then
            For Counter = LBound(strArPalab06) To UBound(strArPalab06)
                ApellidoMaterno = Replace(ApellidoMaterno, strArPalab06(Counter), "")
            Next Counter
        End If
        If InStr(ApellidoMaterno, " ") = 7 Then
            For Counter = LBound(strArPalab07) To UBound(strArPalab07)
                ApellidoMaterno = Replace(ApellidoMaterno, strArPalab07(Counter), "")
            Next Counter
        End If
        ' strArPalabras is applied last, only to non-empty parts, after the position-based lists.
        If Len(Nombre) > 0 Then
            If Nombre.Split(" ").Length > 0 Then
                For Counter = LBound(strArPalabras) To UBound(strArPalabras)
                    Nombre = Replace(Nombre, strArPalabras(Counter), "")
                Next Counter
            End If
        End If
        If Len(ApellidoPaterno) > 0 Then
            If ApellidoPaterno.Split(" ").Length > 0 Then
                For Counter = LBound(strArPalabras) To UBound(strArPalabras)
                    ApellidoPaterno = Replace(ApellidoPaterno, strArPalabras(Counter), "")
                Next Counter
            End If
        Else
            ' Len returns 0 for Nothing as well as for "", so a missing surname is normalized to
            ' an empty string here.
            ApellidoPaterno = ""
        End If
        If Len(ApellidoMaterno) > 0 Then
            If ApellidoMaterno.Split(" ").Length > 0 Then
                For Counter = LBound(strArPalabras) To UBound(strArPalabras)
                    ApellidoMaterno = Replace(ApellidoMaterno, strArPalabras(Counter), "")
                Next Counter
            End If
        Else
            ApellidoMaterno = ""
        End If
        ' Only a leading digraph is shortened; later ones are left alone. "CHAVEZ" becomes
        ' "CAVEZ", "LLAMAS" becomes "LAMAS", and "CHICHARRO" becomes "CICHARRO".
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
        ' Trim removes the spaces left behind by the replacements and removals before the values
        ' are stored for later use.
        NombreTemp = Trim(Nombre)
        ApellidoPaternoTemp = Trim(ApellidoPaterno)
        ApellidoMaternoTemp = Trim(ApellidoMaterno)
    End Sub
End Module
