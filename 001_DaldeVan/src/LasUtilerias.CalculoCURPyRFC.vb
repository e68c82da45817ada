' Builds the Mexican CURP and RFC personal keys from a person's given name, surnames and birth
' date, plus gender and state for the CURP, and reads data back out of a finished CURP.
' CalculaCURP and CalculaRFC follow one path: strip accents, swap the MARIA JOSE and JOSE MARIA
' name forms, call a Quita routine whose results come back through NombreTemp, ApellidoPaternoTemp
' and ApellidoMaternoTemp, then pick a prefix builder by which surnames are present and whether
' the first has fewer than three letters. The CURP then gets gender, a state code, three inner
' consonants, a century character and a check digit. The RFC gets a homoclave and its own check
' digit. strArEstados is the table shared by CalculaCURP and DatosExtraidCURP.
Partial Public Module LasUtilerias

    ''' <summary>
    ''' State names and their two-letter codes in the CURP. CalculaCURP reads them from name to
    ''' code and DatosExtraidCURP from code to name.
    ''' </summary>
    Private ReadOnly strArEstados(,) As String = {
        {"AGUASCALIENTES", "AS"}, {"BAJA CALIFORNIA", "BC"}, {"BAJA CALIFORNIA SUR", "BS"},
        {"CAMPECHE", "CC"}, {"COAHUILA", "CL"}, {"COLIMA", "CM"}, {"CHIAPAS", "CS"},
        {"CHIHUAHUA", "CH"}, {"DISTRITO FEDERAL", "DF"}, {"CIUDAD DE MEXICO", "CX"},
        {"DURANGO", "DG"}, {"GUANAJUATO", "GT"}, {"GUERRERO", "GR"}, {"HIDALGO", "HG"},
        {"JALISCO", "JC"}, {"ESTADO DE MEXICO", "MC"}, {"MICHOACAN", "MN"}, {"MORELOS", "MS"},
        {"NAYARIT", "NT"}, {"NUEVO LEON", "NL"}, {"OAXACA", "OC"}, {"PUEBLA", "PL"},
        {"QUERETARO", "QT"}, {"QUINTANA ROO", "QR"}, {"SAN LUIS POTOSI", "SP"}, {"SINALOA", "SL"},
        {"SONORA", "SR"}, {"TABASCO", "TC"}, {"TAMAULIPAS", "TS"}, {"TLAXCALA", "TL"},
        {"VERACRUZ", "VZ"}, {"YUCATAN", "YN"}, {"ZACATECAS", "ZS"}, {"NACIDO EXTRANJERO", "NE"}}

    ''' <summary>
    ''' Nombre, ApellidoPaterno, ApellidoMaterno and HoM are ByRef, so the caller's variables end up
    ''' holding the cleaned values. If the given name is empty after accent removal the whole body
    ''' is skipped, and the function returns Nothing.
    ''' </summary>
    Private Function CalculaCURP(ByRef Nombre As String, ByRef ApellidoPaterno As String, ByRef ApellidoMaterno As String,
    ByVal FechaDeNacimiento As Date, ByRef HoM As String, ByVal Estado As String) As String
        ' The calculation runs only when a file exists at the path in InternoEnTDI. Otherwise the
        ' user sees an installation error and gets an empty string.
        If IO.File.Exists(InternoEnTDI) Then
            Dim StrConsonantes As String
            ' For 15 March 1985 this gives "850315", the six date characters that every prefix
            ' builder appends.
            Dim StrFecha As String = Format(FechaDeNacimiento, "yyMMdd")
            Dim Clave As String = ""
            Dim Consonante1 As String = ""
            Dim Consonante2 As String = ""
            Dim ConsonanteNombre As String = ""
            Dim NombreOriginal As String

            Dim ClavePais As String
            ' This is position 17 of the CURP: "0" for births up to 1999 and "A" from 2000.
            ' DatosExtraidCURP relies on it to recover the century.
            If Year(FechaDeNacimiento) < 2000 Then
                ClavePais = "0"
            Else
                ClavePais = "A"
            End If

            Nombre = QuitaAcento(Nombre)
            ' NombreOriginal keeps the given name before the MARIA/JOSE substitution. The
            ' name-consonant loop reads it, and so does the RFC homoclave.
            NombreOriginal = Nombre
            ' Only these six exact strings are replaced, so a name such as MARIA JOSEFA is left as
            ' it is.
            If Nombre = "MARIA JOSE" Or Nombre = "MA JOSE" Or Nombre = "MARIA J" Then
                Nombre = "JOSE"
            ElseIf Nombre = "JOSE MARIA" Or Nombre = "JOSE MA" Or Nombre = "J MARIA" Then
                Nombre = "MARIA"
            End If
            ApellidoPaterno = QuitaAcento(ApellidoPaterno)
            ApellidoMaterno = QuitaAcento(ApellidoMaterno)
            If Len(Nombre) > 0 Then
                ' AP and AM keep the accent-free surnames from before QuitaExtraNom. The
                ' inner-consonant loops below test them for CH and LL, and fall back to X when
                ' they are empty.
                Dim AP As String = ApellidoPaterno
                Dim AM As String = ApellidoMaterno

                ' QuitaExtraNom returns its work through NombreTemp, ApellidoPaternoTemp and
                ' ApellidoMaternoTemp, so those three are read right after this call.
                QuitaExtraNom(Nombre, ApellidoPaterno, ApellidoMaterno)
                Nombre = Trim(NombreTemp)
                ApellidoPaterno = Trim(ApellidoPaternoTemp)
                ApellidoMaterno = Trim(ApellidoMaternoTemp)
                ' A first surname of one or two letters goes to ApellidoCorto, two full surnames
                ' go to ArmaCURP, and a single surname goes to UnApellido. When both surnames are
                ' empty no branch runs, and Clave stays empty before the suffix is added.
                If Len(ApellidoPaterno) > 0 And Len(ApellidoMaterno) > 0 Then
                    If Len(ApellidoPaterno) < 3 Then
                        Clave = ApellidoCorto(Nombre, ApellidoPaterno, ApellidoMaterno, StrFecha)
                    Else
                        Clave = ArmaCURP(Nombre, ApellidoPaterno, ApellidoMaterno, StrFecha)
                    End If
                ElseIf Len(ApellidoPaterno) > 0 And Len(ApellidoMaterno) = 0 Then
                    If Len(ApellidoPaterno) < 3 Then
                        Clave = ApellidoCorto(Nombre, ApellidoPaterno, ApellidoMaterno, StrFecha)
                    Else
                        Clave = UnApellido(Nombre, ApellidoPaterno, ApellidoMaterno, StrFecha)
                    End If
                ElseIf Len(ApellidoPaterno) = 0 And Len(ApellidoMaterno) > 0 Then
                    If Len(ApellidoMaterno) < 3 Then
                        Clave = ApellidoCorto(Nombre, ApellidoPaterno, ApellidoMaterno, StrFecha)
                    Else
                        Clave = UnApellido(Nombre, ApellidoPaterno, ApellidoMaterno, StrFecha)
                    End If
                End If
                ' QuitaProhibidas sees only the ten-character prefix, because gender, state and
                ' consonants are appended after it.
                Clave = QuitaProhibidas(Clave)
                Dim k, m, n As Integer
                ' Any value other than these ten spellings is kept as passed and goes straight
                ' into position 11.
                Select Case HoM
                    Case "h", "H", "Hombre", "hombre", "HOMBRE"
                        HoM = "H"
                    Case "m", "M", "Mujer", "mujer", "MUJER"
                        HoM = "M"
                End Select
                Estado = QuitaAcento(Estado)
                ' Maps the state name to its code, so JALISCO becomes JC. A name not in the table
                ' stays as passed, with accents removed, and is appended whole.
                For k = 0 To UBound(strArEstados)
                    If Estado = strArEstados(k, 0) Then
                        Estado = strArEstados(k, 1)
                        Exit For
                    End If
                Next
                StrConsonantes = "BCDFGHJKLMNÑPQRSTVWXYZ"
                ' Finds the first consonant of the first surname from position 2 on. For GOMEZ,
                ' k=2 reads O and sets X, then k=3 reads M and exits, giving M. Ñ becomes X. So
                ' does a surname with no such consonant, because each vowel sets X before the loop
                ' moves on.
                If AP = "" Then
                    Consonante1 = "X"
                Else
                    For k = 2 To Len(AP)
                        ' For a surname starting with CH or LL the loop reads AP and passes vowels
                        ' without setting X, so CHAVEZ gives H at k=2. Otherwise it reads
                        ' ApellidoPaterno, the value returned by QuitaExtraNom.
                        If Left(AP, 2) = "CH" Or Left(AP, 2) = "LL" Then
                            If InStr(StrConsonantes, Mid(AP, k, 1)) > 0 Then
                                Consonante1 = Mid(AP, k, 1)
                                If Consonante1 = "" Or Consonante1 = "Ñ" Then
                                    Consonante1 = "X"
                                End If
                                Exit For
                            End If
                        Else
                            If InStr(StrConsonantes, Mid(ApellidoPaterno, k, 1)) = 0 Then
                                Consonante1 = ""
                                If Consonante1 = "" Or Consonante1 = "Ñ" Then
                                    Consonante1 = "X"
                                End If
                            ElseIf InStr(StrConsonantes, Mid(ApellidoPaterno, k, 1)) > 0 Then
                                Consonante1 = Mid(ApellidoPaterno, k, 1)
                                If Consonante1 = "" Or Consonante1 = "Ñ" Then
                                    Consonante1 = "X"
                                End If
                                Exit For
                            End If
                        End If
                    Next
                End If
                ' Same rule for the second surname, using AM and ApellidoMaterno. An empty second
                ' surname gives X.
                If AM = "" Then
                    Consonante2 = "X"
                Else
                    For m = 2 To Len(AM)
                        If Left(AM, 2) = "CH" Or Left(AM, 2) = "LL" Then
                            If InStr(StrConsonantes, Mid(AM, m, 1)) > 0 Then
                                Consonante2 = Mid(AM, m, 1)
                                If Consonante2 = "" Or Consonante2 = "Ñ" Then
                                    Consonante2 = "X"
                                End If
                                Exit For
                            End If
                        Else
                            If InStr(StrConsonantes, Mid(ApellidoMaterno, m, 1)) = 0 Then
                                Consonante2 = ""
                                If Consonante2 = "" Or Consonante2 = "Ñ" Then
                                    Consonante2 = "X"
                                End If
                            ElseIf InStr(StrConsonantes, Mid(ApellidoMaterno, m, 1)) > 0 Then
                                Consonante2 = Mid(ApellidoMaterno, m, 1)
                                If Consonante2 = "" Or Consonante2 = "Ñ" Then
                                    Consonante2 = "X"
                                End If
                                Exit For
                            End If
                        End If
                    Next
                End If
                ' The given name's first consonant after its first letter, or X when there is none.
                For n = 2 To Len(NombreOriginal)
                    ' For a name starting with CH or LL the loop reads NombreOriginal, otherwise
                    ' it reads Nombre. Nombre may be JOSE or MARIA after the substitution, while
                    ' the loop bound is still the length of NombreOriginal.
                    If Left(NombreOriginal, 2) = "CH" Or Left(NombreOriginal, 2) = "LL" Then
                        If InStr(StrConsonantes, Mid(NombreOriginal, n, 1)) > 0 Then
                            ConsonanteNombre = Mid(NombreOriginal, n, 1)
                            If ConsonanteNombre = "" Or ConsonanteNombre = "Ñ" Then
                                ConsonanteNombre = "X"
                            End If
                            Exit For
                        End If
                    Else
                        If InStr(StrConsonantes, Mid(Nombre, n, 1)) > 0 Then
                            ConsonanteNombre = Mid(Nombre, n, 1)
                            If ConsonanteNombre = "" Or ConsonanteNombre = "Ñ" Then
                                ConsonanteNombre = "X"
                            End If
                            Exit For
                        End If
                    End If
                Next
                ' Covers a one-letter name, where the loop never runs, and a name with no
                ' consonant after its first letter.
                If ConsonanteNombre = "" Then ConsonanteNombre = "X"
                ' For a man born in Jalisco in 1985 whose consonants are M, R and N, the
                ' ten-character prefix gains HJCMRN0, making 17 characters before the check digit.
                Clave += HoM & Estado & Consonante1 & Consonante2 & ConsonanteNombre & ClavePais
                ' DigitoVerificador is computed over Clave as built so far, and its result becomes
                ' the last character.
                CalculaCURP = Clave & DigitoVerificador(Clave)
            End If
        Else
            MsgBox("El Sistema NO fue instalado" & vbCrLf & "correctamente, favor de reinstalarlo", MsgBoxStyle.Critical, "AS-FisCalc XL")
            Return ""
        End If
    End Function

    ''' <summary>
    ''' The prefix is built as for the CURP but with the RFC builders, then HomoclaveRFC is
    ''' appended. DigitoVerificadorRFC is computed over the prefix plus the homoclave. The file
    ''' check uses InternoEnDll rather than InternoEnTDI. Unlike CalculaCURP, the Temp values are
    ''' not trimmed. An empty given name returns Nothing.
    ''' </summary>
    Private Function CalculaRFC(ByRef Nombre As String, ByRef ApellidoPaterno As String, ByRef ApellidoMaterno As String,
 ByVal FechaDeNacimiento As Date) As String
        If IO.File.Exists(InternoEnDll) Then
            Dim StrFecha As String = Format(FechaDeNacimiento, "yyMMdd")
            Dim Clave As String = ""
            Dim NombreOriginal As String

            Nombre = QuitaAcento(Nombre)
            NombreOriginal = Nombre

            If Nombre = "MARIA JOSE" Or Nombre = "MA JOSE" Or Nombre = "MARIA J" Then
                Nombre = "JOSE"
            ElseIf Nombre = "JOSE MARIA" Or Nombre = "JOSE MA" Or Nombre = "J MARIA" Then
                Nombre = "MARIA"
            End If
            ApellidoPaterno = QuitaAcento(ApellidoPaterno)
            ApellidoMaterno = QuitaAcento(ApellidoMaterno)

            If Len(Nombre) > 0 Then
                ' AP, AM and NombreOriginal feed the homoclave, so it sees the surnames and full
                ' name as they were before QuitaExtraNomRFC and the MARIA/JOSE swap.
                Dim AP As String = ApellidoPaterno
                Dim AM As String = ApellidoMaterno

                QuitaExtraNomRFC(Nombre, ApellidoPaterno, ApellidoMaterno)
                Nombre = NombreTemp
                ApellidoPaterno = ApellidoPaternoTemp
                ApellidoMaterno = ApellidoMaternoTemp
                ' Same branching as in CalculaCURP, using the RFC builders. With no surnames Clave
                ' stays empty until the homoclave is appended.
                If Len(ApellidoPaterno) > 0 And Len(ApellidoMaterno) > 0 Then
                    If Len(ApellidoPaterno) < 3 Then
                        Clave = ApellidoCortoRFC(Nombre, ApellidoPaterno, ApellidoMaterno, StrFecha)
                    Else
                        Clave = ArmaRFC(Nombre, ApellidoPaterno, ApellidoMaterno, StrFecha)
                    End If
                ElseIf Len(ApellidoPaterno) > 0 And Len(ApellidoMaterno) = 0 Then
                    If Len(ApellidoPaterno) < 3 Then
                        Clave = ApellidoCortoRFC(Nombre, ApellidoPaterno, ApellidoMaterno, StrFecha)
                    Else
                        Clave = UnApellidoRFC(Nombre, ApellidoPaterno, ApellidoMaterno, StrFecha)
                    End If
                ElseIf Len(ApellidoPaterno) = 0 And Len(ApellidoMaterno) > 0 Then
                    If Len(ApellidoMaterno) < 3 Then
                        Clave = ApellidoCortoRFC(Nombre, ApellidoPaterno, ApellidoMaterno, StrFecha)
                    Else
                        Clave = UnApellidoRFC(Nombre, ApellidoPaterno, ApellidoMaterno, StrFecha)
                    End If
                End If
                Clave = QuitaProhibidaRFC(Clave)

                Clave &= HomoclaveRFC(NombreOriginal, AP, AM)

                'CALCULAMOS EL DIGITO VERIFICADOR 
                Return Clave & DigitoVerificadorRFC(Clave)
            End If
        Else
            MsgBox("El Sistema NO fue instalado" & vbCrLf & "correctamente, favor de reinstalarlo", MsgBoxStyle.Critical, "AS-FisCalc XL")
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Builds the ten-character CURP prefix when a surname is short. For LI, PEREZ, JUAN and 850315
    ''' it gives L, no vowel because the surname has two letters, then P, then the name letters JU,
    ''' so LPJU850315. Ñ at the start of a surname or name becomes X.
    ''' </summary>
    Private Function ApellidoCorto(ByRef Nombre As String, ByRef ApellidoPaterno As String, ByRef ApellidoMaterno As String, ByVal strFecha As String) As String
        Dim k As Integer
        Dim StrVocales As String
        Dim Consonante1 As String
        Dim Vocal1 As String
        Dim Consonante2 As String
        Dim Consonante3 As String
        StrVocales = "AEIOU"
        Vocal1 = ""
        If Left(ApellidoPaterno, 1) = "Ñ" Then
            Consonante1 = "X"
        Else
            Consonante1 = Left(ApellidoPaterno, 1)
        End If
        If Len(ApellidoPaterno) = 1 Or Len(ApellidoPaterno) = 2 Then
            Vocal1 = ""
        Else
            ' From CalculaCURP this branch is reached only when the first surname is empty. The
            ' loop then does not run, Vocal1 becomes X, and Consonante1 is empty.
            For k = 2 To Len(ApellidoPaterno)
                If InStr(StrVocales, Mid(ApellidoPaterno, k, 1)) > 0 Then
                    Vocal1 = Mid(ApellidoPaterno, k, 1)
                    Exit For
                End If
            Next
            If Vocal1 = "" Then Vocal1 = "X"
        End If
        If Left(ApellidoMaterno, 1) = "Ñ" Then
            Consonante2 = "X"
        Else
            Consonante2 = Left(ApellidoMaterno, 1)
        End If
        ' A one- or two-letter first surname supplies no vowel, so the name gives two letters to
        ' keep four letters before the date. Otherwise the name gives one.
        If Len(ApellidoPaterno) = 1 Or Len(ApellidoPaterno) = 2 Then

            If Left(Nombre, 1) = "Ñ" Then
                ' For a name starting with Ñ, the result is X followed by the name's second letter.
                Consonante3 = "X" & Mid(Nombre, 2, 1)
            Else
                Consonante3 = Left(Nombre, 2)
            End If

        Else

            If Left(Nombre, 1) = "Ñ" Then
                Consonante3 = "X"
            Else
                Consonante3 = Left(Nombre, 1)
            End If

        End If
        ApellidoCorto = Consonante1 & Vocal1 & Consonante2 & Consonante3 & strFecha
    End Function

    ''' <summary>
    ''' RFC version of the short-surname prefix: the first letter of each surname and the first two
    ''' of the name, with no vowel and no Ñ handling. LI, PEREZ, JUAN gives LPJU plus the date.
    ''' </summary>
    Private Function ApellidoCortoRFC(ByRef Nombre As String, ByRef ApellidoPaterno As String, ByRef ApellidoMaterno As String, ByVal strFecha As String) As String
        Dim Consonante1 As String, Consonante2 As String, Consonante3 As String

        Consonante1 = Left(ApellidoPaterno, 1)
        Consonante2 = Left(ApellidoMaterno, 1)
        Consonante3 = Left(Nombre, 2)

        ApellidoCortoRFC = Consonante1 & Consonante2 & Consonante3 & strFecha
    End Function

    ''' <summary>
    ''' Reads back what CalculaCURP put into an 18-character CURP: 1 the birth date as dd/MM/yyyy, 2 the
    ''' gender, 3 the state of birth, 4 the homonymy character. A code that is not in the tables comes
    ''' back as it is; a shorter CURP, another Resultado or a date that does not exist give Nothing.
    ''' </summary>
    Friend Function DatosExtraidCURP(ByVal CURP As String, ByVal Resultado As Integer) As String
        Dim k As Integer

        ' Trims and upper-cases first, so lower-case or padded input is accepted. The length is
        ' checked only against the minimum, so longer strings pass.
        CURP = UCase(Trim(CURP))
        If Len(CURP) < 18 Then Return Nothing
        Select Case Resultado
            Case 1
                ' CalculaCURP writes "0" in position 17 for a birth before 2000 and "A" from 2000 on.
                Dim Siglo As Integer = If(IsNumeric(Mid(CURP, 17, 1)), 1900, 2000)
                ' For 850315 with 0 in position 17 this builds 15 March 1985 and returns
                ' 15/03/1985. Month 13, an impossible day or non-digits make CInt or the Date
                ' constructor throw, which gives Nothing.
                Try
                    Return Format(New Date(Siglo + CInt(Mid(CURP, 5, 2)), CInt(Mid(CURP, 7, 2)),
                                           CInt(Mid(CURP, 9, 2))), "dd/MM/yyyy")
                Catch ex As Exception
                    Return Nothing
                End Try
            Case 2
                ' Position 11 holds the gender. Any letter other than H or M comes back unchanged.
                Select Case Mid(CURP, 11, 1)
                    Case "H"
                        Return "HOMBRE"
                    Case "M"
                        Return "MUJER"
                End Select
                Return Mid(CURP, 11, 1)
            Case 3
                ' Both DF and CX map back to a name, because every row is searched and the first
                ' matching code wins.
                For k = 0 To UBound(strArEstados)
                    If Mid(CURP, 12, 2) = strArEstados(k, 1) Then Return strArEstados(k, 0)
                Next
                Return Mid(CURP, 12, 2)
            Case 4
                ' Returns position 17 as stored. CalculaCURP writes 0 or A there.
                Return Mid(CURP, 17, 1)
        End Select
        Return Nothing
    End Function

End Module
