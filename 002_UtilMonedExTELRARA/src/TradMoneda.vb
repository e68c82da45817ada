' Converts a numeric amount into its written-out words inside a "*****(...)*****" frame: Spanish
' pesos, dollars or euros, English dollars, or a count of any object. Each public Conv* method
' first runs ValidaUsuario, which reads two stored values through DameLlaveFinal and
' DameLlaveActiv, works out the days left from a start date plus a day count, and on expiry shows
' a message and writes a stored value. The method then checks that an install file exists before
' building any text. Text is built by splitting the integer part into five groups of three digits
' (NumLet, NumLetDEsp, NumLetDIng) and joining the hundreds, tens and units words from the
' Centena/Decena/Unidad helpers or their English versions. Plural or PluralIng then adds the
' currency name and the fraction is appended.
Imports ZalveRen.Enlaces
Imports System.IO.File
''' <summary>
''' The ComClass attribute exposes the public members to COM under these three GUIDs. Existing COM
''' clients find the class by them, so changing ClassId, InterfaceId or EventsId breaks those
''' registrations.
''' </summary>
<ComClass(TradMoneda.ClassId, TradMoneda.InterfaceId, TradMoneda.EventsId)>
Public Class TradMoneda


    ''' <summary>
    ''' Field initializers run on each construction, so DesencriptaTELRARA is called whenever an
    ''' instance is created. An exception from it, or from converting its result to Integer, fails
    ''' the constructor.
    ''' </summary>
    Public EncripTlac As String = "wI1NhjOVc5Te0JIxwgVZEA==", TipoNacTlac As Integer = DesencriptaTELRARA(2, EncripTlac)
    Public objLicenciaDestino As String
    Public objLicenciaRegistrada As String
    ''' <summary>
    ''' Day count parsed from objLicenciaDestino in ValidaUsuario. It is added to the start date to
    ''' get the expiry date.
    ''' </summary>
    Public DestinoFinal As Int32
    Public LaFechActual As Date
    ''' <summary>
    ''' Days from now until the expiry date, recomputed on every Conv* call. Zero or less triggers
    ''' the expiry branch.
    ''' </summary>
    Public DiasQueFaltan As Long
    '''''''''''''''     LlavesRegistros
    Public Shared LaRutaDameRegistro As String
    Public Shared LaRutaEscribeRegistro As String
    Private Rutaisam As String = "u9RpmhkFGqRtdGeSX6inEOCJhjivpvuhG0dmEHw1ihY="
    Private Rutanyta As String = "nPqp8ANEN4i7O5WEnvchiKmvUSyWfIY1ijylfpur82hqkmimW4OruOMWduku+zWS"
    ''' <summary>
    ''' Paths tested with File.Exists by the converters. InternoEnDll guards the peso,
    ''' Spanish-dollar and object converters, and InternoEnTELRARA guards the English-dollar and
    ''' euro converters.
    ''' </summary>
    Private InternoEnDll As String = DesencriptaTELRARA(77, Rutaisam)
    Private InternoEnTELRARA As String = DesencriptaTELRARA(77, Rutanyta)
    Private Const cstr_Llave_LICENC As String = "NuwULaIJmjxGXKUe0nrJmQ"
    Public Const ClassId As String = "3eae8037-0a18-47d8-bf96-3b7a45da3788"
    Public Const InterfaceId As String = "be9d64ec-7058-4d70-b7b0-c3e593e593e2"
    Public Const EventsId As String = "d128a104-b144-440a-a8ee-dca482bdf2dc"
    ''' <summary>
    ''' This and SeccionDeLicInstal are joined into the one path used by both the reads and the
    ''' write in this class.
    ''' </summary>
    Friend Shared ReadOnly Property CarpetaBaseLic As String
        Get
            Return "Software\Microsoft"
        End Get
    End Property
    Friend Shared ReadOnly Property SeccionDeLicInstal As String
        Get
            Return "\VBTD"
        End Get
    End Property
    ''' <summary>
    ''' Name of the value that ValidaUsuario overwrites once the day count runs out.
    ''' </summary>
    Friend Shared ReadOnly Property SerieVerificada As String
        Get
            Return "0mHURErKm4y3U3k2k6Q"
        End Get
    End Property
    ''' <summary>
    ''' Name of the value DameLlaveFinal reads. After the same DesencriptaTELRARA(77, ...) step, its
    ''' text must convert to Int32 in ValidaUsuario.
    ''' </summary>
    Friend Shared ReadOnly Property SerieDestinoVerificado As String
        Get
            Return "uESvJyCnuXrmWzrxDjZjGQ"
        End Get
    End Property
    ''' <summary>
    ''' Name of the value DameLlaveActiv reads. ValidaUsuario takes a date from characters 9 to 18
    ''' of its processed text.
    ''' </summary>
    Friend Shared ReadOnly Property CarpetaLicAsignada As String
        Get
            Return "xzabzA8nbulwR2uspviUJYy5Npr3Fpwm6i54M7pX5M"
        End Get
    End Property

    ''''''''     LlavesRegistros
    Friend Shared Function DameLlaveFinal() As String
        ' The result comes from DameRegedTELRARA on the joined path, passed through
        ' DesencriptaTELRARA with argument 77 and trimmed. The empty-path branch can't be reached,
        ' because the path is built from two non-empty constants.
        Dim LaRutaLlaveFinal As String, LaEntradaEnc As String, LaSalida As String
        LaEntradaEnc = String.Empty
        LaSalida = String.Empty
        LaRutaDameRegistro = CarpetaBaseLic + SeccionDeLicInstal
        If Not String.IsNullOrEmpty(LaRutaDameRegistro) Then
            LaEntradaEnc = DameRegedTELRARA(LaRutaDameRegistro, SerieDestinoVerificado)
            LaSalida = Trim(DesencriptaTELRARA(77, LaEntradaEnc))
        Else
            LaSalida = ""
        End If
        DameLlaveFinal = LaSalida
    End Function
    ''' <summary>
    ''' Same read sequence as DameLlaveFinal, but for the value named by CarpetaLicAsignada.
    ''' </summary>
    Friend Shared Function DameLlaveActiv() As String
        Dim LaRutaLlaveActiv As String, LaEntradaEnc As String, LaSalida As String
        LaEntradaEnc = String.Empty
        LaSalida = String.Empty
        LaRutaDameRegistro = CarpetaBaseLic + SeccionDeLicInstal
        If Not String.IsNullOrEmpty(LaRutaDameRegistro) Then
            LaEntradaEnc = DameRegedTELRARA(LaRutaDameRegistro, CarpetaLicAsignada)
            LaSalida = Trim(DesencriptaTELRARA(77, LaEntradaEnc))
        Else
            LaSalida = ""
        End If
        DameLlaveActiv = LaSalida
    End Function
    ''' <summary>
    ''' Must run before any conversion, and every public Conv* method calls it first. It never stops
    ''' the conversion itself: after the expiry branch, control returns to the caller, which goes on
    ''' to its own install-file check.
    ''' </summary>
    Friend Sub ValidaUsuario()
        LaFechActual = Date.Now
        objLicenciaDestino = DameLlaveFinal()
        objLicenciaRegistrada = DameLlaveActiv()

        Dim LaFechaReg As String
        ' Implicit String-to-Int32 conversion; non-numeric text raises InvalidCastException, which
        ' propagates out of the calling Conv* method.
        DestinoFinal = objLicenciaDestino
        ' Takes 10 characters starting at position 9 as the start date. The implicit conversion on
        ' the next line parses them using the current culture's date format, and text that is not
        ' a date throws.
        LaFechaReg = Trim(Mid(objLicenciaRegistrada, 9, 10))

        Dim laFechInic As Date = LaFechaReg
        Dim laFechOut As Date = laFechInic
        ' Example: a start date 10 days ago with DestinoFinal = 365 gives an expiry 355 days
        ' ahead, so DiasQueFaltan = 355. With DestinoFinal = 0 the expiry is the start date
        ' itself, so the count is zero or negative.
        Dim laFechFailure As Date = laFechOut.AddDays(DestinoFinal)
        DiasQueFaltan = DateDiff(DateInterval.Day, LaFechActual, laFechFailure)
        DiasQueFaltan = Format(DiasQueFaltan, "000")
        If DiasQueFaltan <= 0 Then
            MsgBox("El Programa YA ESTA VENCIDO y NO es funcional al" & vbCrLf _
                   & "igual que tu Suscripción Anual, con Productos TELRARA." & vbCrLf & vbCrLf _
                   & "Gracias por tu Colaboración, en este Año que me" & vbCrLf _
                   & "contaste como Tu Amigo: Carlos Méndez Ruiz.", _
                   MsgBoxStyle.Critical, "AS-FisCalc XL")
            ' On expiry, a fixed value is written under SerieVerificada on the same path, then
            ' RegresaAtributos and InstalAtributos run in that order.
            LaRutaEscribeRegistro = CarpetaBaseLic + SeccionDeLicInstal
            EscribeRegedTELRARA(LaRutaEscribeRegistro, SerieVerificada, "ZXalaaeFCmkBQ6uwmAPnxA==")
            RegresaAtributos()
            InstalAtributos()
        Else
        End If
    End Sub
    ''' <summary>
    ''' Writes a peso amount in Spanish. The sign is dropped by Math.Abs, so -5 and 5 give the same
    ''' text. Only the exact strings "SI", "si" and "Si" select worded cents; anything else,
    ''' including "sI" or " si", gives the "NN/100" form. Example: 1234.5 with the default gives
    ''' "*****(UN MIL DOSCIENTOS TREINTA Y CUATRO PESOS, 50/100 M. N.)*****".
    ''' </summary>
    Public Function ConvLet(ByVal Importe As Double, Optional ByVal TraducirFraccion As String = "NO") As String
        ValidaUsuario()

        ' File.Exists returns False for a missing, empty or inaccessible path; this converter then
        ' shows the message and returns "". ConvLet, ConvLetDSp and ConvNumObj test InternoEnDll,
        ' while ConvLetD and ConvLetEu test InternoEnTELRARA.
        If Exists(InternoEnDll) Then

        Else

            MsgBox("El Sistema NO fue instalado" & vbCrLf & "correctamente, favor de reinstalarlo", MsgBoxStyle.Critical,
                     "AS-FisCalc XL")
            Return ""
        End If
        Dim LaMoneda As String = "Peso"
        Dim LaFraccion As String = "Centavo"
        ' CapAlt is fixed at 1 here and in each converter, so only the uppercase branch of the
        ' final Select runs.
        Dim CapAlt As Integer = 1
        Dim AparecerAsterisco As String = "*****("
        Dim AparecerAsterisco2 As String = ")*****"
        Dim Resultado As String
        Resultado = AparecerAsterisco
        Dim ImpAux As Double
        Dim Decimales As String
        ImpAux = Math.Abs(Importe)
        ' Fifteen integer digits, the decimal separator and two cents digits. Left(…, 15) is the
        ' integer part and Right(…, 2) the cents. Format rounds to two decimals, so 0.999 becomes
        ' "…001.00".
        Decimales = Format(ImpAux, "000000000000000.00")
        ' Amounts below 1 skip NumLet: 0.75 gives "CERO PESOS, 75/100 M. N.".
        If ImpAux < 1 Then
            Resultado = Resultado & "cero " & Plural(LaMoneda) & " "
        Else
            Resultado = Resultado & NumLet(Val(Left(Decimales, 15)))
            ' Val reads the whole string, so this is true for 1.00 to 1.99, which take the
            ' singular currency name.
            If Val(Decimales) < 2 Then
                Resultado = Resultado & LaMoneda & " "
            ElseIf Val(Mid(Decimales, 4, 12)) = 0 Or Val(Mid(Decimales, 10, 6)) = 0 Then
                Resultado = Resultado & "de " & Plural(LaMoneda) & " "
            Else
                Resultado = Resultado & Plural(LaMoneda) & " "
            End If
        End If
        If (TraducirFraccion = "SI" Or TraducirFraccion = "si" Or TraducirFraccion = "Si") Then
            ' Cents 0 and 1 are spelled out directly. Other values go through NumLet, so 21 gives
            ' "con veintiun Centavos, M. N.".
            Select Case CInt(Val(Right(Decimales, 2)))
                Case 0
                    Resultado = Resultado & "con cero " & Plural(LaFraccion) & " M. N."
                Case 1
                    Resultado = Resultado & "con un " & LaFraccion & " M. N."
                Case Else
                    Resultado = Resultado & "con " & NumLet(Val(Right(Decimales, 2))) & Plural(LaFraccion) & " M. N."
            End Select
        Else
            Resultado = Resultado & Right(Decimales, 2) & "/100 M. N."
        End If
        Resultado = Resultado & AparecerAsterisco2
        Select Case CapAlt
            Case 1
                Resultado = StrConv(Resultado, vbUpperCase)
            Case 2
                Resultado = StrConv(Resultado, VbStrConv.Lowercase)
            Case 3
                Resultado = StrConv(Resultado, VbStrConv.ProperCase)
        End Select
        ConvLet = Resultado
    End Function



    ''' <summary>
    ''' Same flow as ConvLet but for dollars in Spanish. Words come from NumLetDEsp, whose group
    ''' names differ from NumLet's, and the suffix is "USD". Example: 2.05 gives "*****(DOS DOLARES,
    ''' 05/100 USD)*****".
    ''' </summary>
    Public Function ConvLetDSp(ByVal Importe As Double, Optional ByVal TraducirFraccion As String = "NO") As String
        ValidaUsuario()

        If Exists(InternoEnDll) Then

        Else
            MsgBox("El Sistema NO fue instalado" & vbCrLf & "correctamente, favor de reinstalarlo", MsgBoxStyle.Critical,
                   "AS-FisCalc XL")
            Return ""
        End If
        Dim LaMoneda As String = "Dolar"
        Dim LaFraccion As String = "Centavo"
        Dim CapAlt As Integer
        Dim AparecerAsterisco As String = "*****("
        Dim AparecerAsterisco2 As String = ")*****"
        Dim Resultado As String
        CapAlt = 1
        Resultado = AparecerAsterisco
        Dim ImpAux As Double
        Dim Decimales As String
        ImpAux = Math.Abs(Importe)
        Decimales = Format(ImpAux, "000000000000000.00")
        If ImpAux < 1 Then
            ' Plural("Dolar") ends in a consonant, so it gives "Dolares,".
            Resultado = Resultado & "cero " & Plural(LaMoneda) & " "
        Else
            Resultado = Resultado & NumLetDEsp(Val(Left(Decimales, 15)))
            If Val(Decimales) < 2 Then
                Resultado = Resultado & LaMoneda & " "
            ElseIf Val(Mid(Decimales, 4, 12)) = 0 Or Val(Mid(Decimales, 10, 6)) = 0 Then
                Resultado = Resultado & "de " & Plural(LaMoneda) & " "
            Else
                Resultado = Resultado & Plural(LaMoneda) & " "
            End If
        End If
        If (TraducirFraccion = "SI" Or TraducirFraccion = "si" Or TraducirFraccion = "Si") Then
            Select Case CInt(Val(Right(Decimales, 2)))
                Case 0
                    Resultado = Resultado & "con cero " & Plural(LaFraccion) & " USD"
                Case 1
                    Resultado = Resultado & "con un " & LaFraccion & " USD"
                Case Else
                    Resultado = Resultado & "con " & NumLetDEsp(Val(Right(Decimales, 2))) & Plural(LaFraccion) & " USD"
            End Select
        Else
            Resultado = Resultado & Right(Decimales, 2) & "/100 USD"
        End If
        Resultado = Resultado & AparecerAsterisco2
        Select Case CapAlt
            Case 1
                Resultado = StrConv(Resultado, vbUpperCase)
            Case 2
                Resultado = StrConv(Resultado, VbStrConv.Lowercase)
            Case 3
                Resultado = StrConv(Resultado, VbStrConv.ProperCase)
        End Select
        ConvLetDSp = Resultado
    End Function


    ''' <summary>
    ''' English version. NumLetDIng and PluralIng supply the words, "zero", "of" and "with" replace
    ''' the Spanish joiners, and the install check uses InternoEnTELRARA. Example: 21.5 gives
    ''' "*****(TWENTY ONE DOLLARS, 50/100 USD)*****". There is no "and" or hyphen between words.
    ''' </summary>
    Public Function ConvLetD(ByVal Importe As Double, Optional ByVal Traducir_Fraccion As String = "NO") As String
        ValidaUsuario()

        If Exists(InternoEnTELRARA) Then

        Else
            MsgBox("El Sistema NO fue instalado" + vbCrLf + "correctamente, favor de reinstalarlo", MsgBoxStyle.Critical, "AS-FisCalc XL")
            Return ""
        End If
        Dim LaMoneda As String = "Dollar"
        Dim LaFraccion As String = "Cent"
        Dim CapAlt As Integer
        Dim AparecerAsterisco As String = "*****("
        Dim AparecerAsterisco2 As String = ")*****"
        Dim Resultado As String
        CapAlt = 1
        Resultado = AparecerAsterisco
        Dim ImpAux As Double
        Dim Decimales As String
        ImpAux = Math.Abs(Importe)
        Decimales = Format(ImpAux, "000000000000000.00")
        If ImpAux < 1 Then
            Resultado = Resultado & "zero" & " " & PluralIng(LaMoneda) & " "
        Else
            Resultado = Resultado & NumLetDIng(Val(Left(Decimales, 15)))
            If Val(Decimales) < 2 Then
                Resultado = Resultado & LaMoneda & " "
            ElseIf Val(Mid(Decimales, 4, 12)) = 0 Or Val(Mid(Decimales, 10, 6)) = 0 Then
                Resultado = Resultado & "of" & " " & PluralIng(LaMoneda) & " "
            Else
                Resultado = Resultado & PluralIng(LaMoneda) & " "
            End If
        End If
        If (Traducir_Fraccion = "SI" Or Traducir_Fraccion = "si" Or Traducir_Fraccion = "Si") Then
            Select Case CInt(Val(Right(Decimales, 2)))
                Case 0
                    Resultado = Resultado & "with zero" & " " & PluralIng(LaFraccion) & " USD"
                Case 1
                    Resultado = Resultado & "with one" & " " & LaFraccion & " USD"
                Case Else
                    Resultado = Resultado & "with" & " " & NumLetDIng(Val(Right(Decimales, 2))) & PluralIng(LaFraccion) & " USD"

            End Select
        Else
            Resultado = Resultado & Right(Decimales, 2) & "/100 USD"
        End If
        Resultado = Resultado & AparecerAsterisco2
        Select Case CapAlt
            Case 1
                Resultado = StrConv(Resultado, vbUpperCase)
            Case 2
                Resultado = StrConv(Resultado, VbStrConv.Lowercase)
            Case 3
                Resultado = StrConv(Resultado, VbStrConv.ProperCase)
        End Select
        ConvLetD = Resultado
    End Function




    ''' <summary>
    ''' Euro version of ConvLet, using the Spanish NumLet and the "EUR" suffix. Plural("Euro") gives
    ''' "Euros," and Plural("Centimo") gives "Centimos,".
    ''' </summary>
    Public Function ConvLetEu(ByVal Importe As Double, Optional ByVal TraducirFraccion As String = "NO") As String
        ValidaUsuario()

        If Exists(InternoEnTELRARA) Then

        Else
            MsgBox("El Sistema NO fue instalado" & vbCrLf & "correctamente, favor de reinstalarlo", MsgBoxStyle.Critical,
                   "AS-FisCalc XL")
            Return ""
        End If
        Dim LaMoneda As String = "Euro"
        Dim LaFraccion As String = "Centimo"
        Dim CapAlt As Integer
        Dim AparecerAsterisco As String = "*****("
        Dim AparecerAsterisco2 As String = ")*****"
        Dim Resultado As String
        CapAlt = 1
        Resultado = AparecerAsterisco
        Dim ImpAux As Double
        Dim Decimales As String
        ImpAux = Math.Abs(Importe)
        Decimales = Format(ImpAux, "000000000000000.00")
        If ImpAux < 1 Then
            Resultado = Resultado & "cero " & Plural(LaMoneda) & " "
        Else
            Resultado = Resultado & NumLet(Val(Left(Decimales, 15)))
            If Val(Decimales) < 2 Then
                Resultado = Resultado & LaMoneda & " "
            ElseIf Val(Mid(Decimales, 4, 12)) = 0 Or Val(Mid(Decimales, 10, 6)) = 0 Then
                Resultado = Resultado & "de " & Plural(LaMoneda) & " "
            Else
                Resultado = Resultado & Plural(LaMoneda) & " "
            End If
        End If
        If (TraducirFraccion = "SI" Or TraducirFraccion = "si" Or TraducirFraccion = "Si") Then
            Select Case CInt(Val(Right(Decimales, 2)))
                Case 0
                    Resultado = Resultado & "con cero " & Plural(LaFraccion) & " EUR"
                Case 1
                    Resultado = Resultado & "con un " & LaFraccion & " EUR"
                Case Else
                    Resultado = Resultado & "con " & NumLet(Val(Right(Decimales, 2))) & Plural(LaFraccion) & " EUR"
            End Select
        Else
            Resultado = Resultado & Right(Decimales, 2) & "/100 EUR"
        End If
        Resultado = Resultado & AparecerAsterisco2
        Select Case CapAlt
            Case 1
                Resultado = StrConv(Resultado, vbUpperCase)
            Case 2
                Resultado = StrConv(Resultado, VbStrConv.Lowercase)
            Case 3
                Resultado = StrConv(Resultado, VbStrConv.ProperCase)
        End Select
        ConvLetEu = Resultado
    End Function


    ''' <summary>
    ''' Counts an arbitrary object in Spanish with no fraction part, so the cents in Valor are
    ''' dropped. An empty Objeto makes Plural return "", which leaves only the number words. The
    ''' final Trim$ removes nothing at the ends, because the frame characters are always there.
    ''' </summary>
    Public Function ConvNumObj(ByVal Valor As Double, Optional ByVal Objeto As String = "") As String
        ValidaUsuario()

        If Exists(InternoEnDll) Then

        Else
            MsgBox("El Sistema NO fue instalado" & vbCrLf & "correctamente, favor de reinstalarlo", MsgBoxStyle.Critical,
                   "AS-FisCalc XL")
            Return ""
        End If
        Dim CapAlt As Integer
        Dim AparecerAsterisco As String = "*****("
        Dim AparecerAsterisco2 As String = ")*****"
        Dim Resultado As String
        CapAlt = 1
        Resultado = AparecerAsterisco
        Dim ImpAux As Double
        Dim Decimales As String
        ImpAux = Math.Abs(Valor)
        Decimales = Format(ImpAux, "000000000000000.00")
        If ImpAux < 1 Then
            Resultado = Resultado & "cero " & Plural(Objeto)
        Else
            Resultado = Resultado & NumLet(Val(Left(Decimales, 15)))
            If Val(Decimales) < 2 Then
                ' For 1.00 to 1.99, NumLet returns "un ", so Resultado is "*****(un " (9
                ' characters). Left(…, 8) cuts it to "*****(un" and "a " makes "una", so Objeto
                ' "casa" gives "*****(UNA CASA)*****".
                If Right(Objeto, 1) = "a" Or Right(Objeto, 1) = "A" Then
                    Resultado = Left(Resultado, 8) & "a " & Objeto
                Else
                    Resultado = Resultado & Objeto
                End If
            ElseIf Val(Mid(Decimales, 4, 12)) = 0 Or Val(Mid(Decimales, 10, 6)) = 0 Then
                Resultado = Resultado & "de " & Plural(Objeto)
            Else
                Resultado = Resultado & Plural(Objeto)
            End If
        End If

        Resultado = Resultado & AparecerAsterisco2
        Select Case CapAlt
            Case 1
                Resultado = StrConv(Resultado, vbUpperCase)
            Case 2
                Resultado = StrConv(Resultado, VbStrConv.Lowercase)
            Case 3
                Resultado = StrConv(Resultado, VbStrConv.ProperCase)
        End Select
        ConvNumObj = Trim$(Resultado)
    End Function


    ''' <summary>
    ''' Turns a whole number of up to 15 digits into Spanish words. The digits are zero-padded and
    ''' read as five three-digit groups, left to right: 10^12, thousands of millions, millions,
    ''' thousands and units. Each group contributes its hundreds, tens and units words and then its
    ''' scale word in Miles. Example: 1234 gives groups 000,000,000,001,234, which produce "un mil "
    ''' and "doscientos treinta y cuatro ".
    ''' </summary>
    Friend Function NumLet(ByVal Importe As Double) As String
        Dim Aux As String
        Aux = Format(Importe, "000000000000000")
        Dim Grupo As Integer
        Dim Indice2 As Integer
        Dim i As Integer
        Grupo = 1
        i = 1
        Dim num As Integer
        Dim uni, dec, cen As Integer
        Dim TxtUnidad, TxtDecena, TxtCentena, Miles, GrupoNumeros As String
        GrupoNumeros = ""
        Miles = ""
        Do Until Grupo > 5
            Indice2 = 1
            Do Until Indice2 > 3
                ' Val of a single character gives 0 to 9. The inner loop assigns cen, dec and uni
                ' in that order, and i moves on across the whole 15-character string.
                num = Val(Mid(Aux, i, 1))
                Select Case Indice2
                    Case 1
                        cen = num
                    Case 2
                        dec = num
                    Case 3
                        uni = num
                End Select
                Indice2 = Indice2 + 1
                i = i + 1
            Loop
            TxtCentena = Centena(uni, dec, cen)
            TxtDecena = Decena(uni, dec)
            TxtUnidad = Unidad(uni, dec)
            Select Case Grupo
                Case 1
                    If cen + dec = 0 And uni = 1 Then
                        Miles = "billon, "
                    ElseIf uni + dec + cen >= 1 Then
                        Miles = "billones, "
                    End If
                Case 2
                    ' A non-zero thousands-of-millions group with an empty millions group
                    ' (Mid(Aux, 7, 3)) needs "mil millones" here. Otherwise it gets just "mil" and
                    ' the next group supplies "millones": 2000000000 gives "dos mil millones,",
                    ' while 2005000000 gives "dos mil cinco millones,".
                    If uni + dec + cen >= 1 And Val(Mid(Aux, 7, 3)) = 0 Then
                        Miles = "mil millones, "
                    ElseIf uni + dec + cen >= 1 Then
                        Miles = "mil "
                    End If
                Case 3
                    ' Hundreds and tens zero with a units digit of 1 and no thousands of millions
                    ' means exactly one million, which takes the singular; 1001000000 is "mil un
                    ' millones".
                    If cen + dec = 0 And uni = 1 And Val(Mid(Aux, 4, 3)) = 0 Then
                        Miles = "millon, "
                    ElseIf uni + dec + cen >= 1 Then
                        Miles = "millones, "
                    End If
                Case 4
                    If uni + dec + cen >= 1 Then
                        Miles = "mil "
                    End If
                Case 5
                    If uni + dec + cen >= 1 Then
                        ' Units group: no scale word. An all-zero group adds nothing, because each
                        ' helper returns "" for zero digits.
                        Miles = ""
                    End If
            End Select
            Grupo = Grupo + 1
            GrupoNumeros = GrupoNumeros & TxtCentena & TxtDecena & TxtUnidad & Miles
            ' Miles is cleared after each group so a zero group adds no leftover scale word from
            ' the one before.
            Miles = ""
            TxtUnidad = ""
            TxtDecena = ""
            TxtCentena = ""
        Loop
        NumLet = GrupoNumeros
    End Function

    ''' <summary>
    ''' Same grouping as NumLet, but the top three groups take "trillon", "billon" and "millon" in
    ''' singular or plural. There is no joint thousands-of-millions wording, so 2000000000 gives
    ''' "dos billones,".
    ''' </summary>
    Private Function NumLetDEsp(ByVal Importe As Double) As String
        Dim Aux As String
        Aux = Format(Importe, "000000000000000")
        Dim Grupo As Integer
        Dim Indice2 As Integer
        Dim i As Integer
        Grupo = 1
        i = 1
        Dim num As Integer
        Dim uni, dec, cen As Integer
        Dim TxtUnidad, TxtDecena, TxtCentena, Miles, GrupoNumeros As String
        GrupoNumeros = ""
        Miles = ""
        Do Until Grupo > 5
            Indice2 = 1
            Do Until Indice2 > 3
                num = Val(Mid(Aux, i, 1))
                Select Case Indice2
                    Case 1
                        cen = num
                    Case 2
                        dec = num
                    Case 3
                        uni = num
                End Select
                Indice2 = Indice2 + 1
                i = i + 1
            Loop
            TxtCentena = Centena(uni, dec, cen)
            TxtDecena = Decena(uni, dec)
            TxtUnidad = Unidad(uni, dec)
            Select Case Grupo
                Case 1
                    If cen + dec = 0 And uni = 1 Then
                        Miles = "trillon, "
                    ElseIf uni + dec + cen >= 1 Then
                        Miles = "trillones, "
                    End If
                Case 2
                    If cen + dec = 0 And uni = 1 Then
                        Miles = "billon, "
                    ElseIf uni + dec + cen >= 1 Then
                        Miles = "billones, "
                    End If
                Case 3
                    If cen + dec = 0 And uni = 1 Then
                        Miles = "millon, "
                    ElseIf cen > 0 Or dec > 0 Or uni > 1 Then
                        Miles = "millones, "
                    End If
                Case 4
                    If uni + dec + cen >= 1 Then
                        Miles = "mil "
                    End If
                Case 5
                    If uni + dec + cen >= 1 Then
                        Miles = ""
                    End If
            End Select
            Grupo = Grupo + 1
            GrupoNumeros = GrupoNumeros & TxtCentena & TxtDecena & TxtUnidad & Miles
            Miles = ""
            TxtUnidad = ""
            TxtDecena = ""
            TxtCentena = ""
        Loop
        NumLetDEsp = GrupoNumeros
    End Function


    ''' <summary>
    ''' English counterpart of NumLetDEsp, using CentenaIng, DecenaIng and UnidadIng with trillion,
    ''' billion, million and thousand scale words. A single 1 in a group takes the singular, and any
    ''' other non-zero group takes the "-s" form.
    ''' </summary>
    Private Function NumLetDIng(ByVal Importe As Double) As String
        Dim Aux As String
        Aux = Format(Importe, "000000000000000")
        Dim Grupo As Integer
        Dim Indice2 As Integer
        Dim i As Integer
        Grupo = 1
        i = 1
        Dim num As Integer
        Dim uni, dec, cen As Integer
        Dim unidad, decena, centena, Miles, GrupoNumeros As String
        GrupoNumeros = ""
        Miles = ""
        Do Until Grupo > 5
            Indice2 = 1
            Do Until Indice2 > 3
                num = Val(Mid(Aux, i, 1))
                Select Case Indice2
                    Case 1
                        cen = num
                    Case 2
                        dec = num
                    Case 3
                        uni = num
                End Select
                Indice2 = Indice2 + 1
                i = i + 1
            Loop
            centena = CentenaIng(uni, dec, cen)
            decena = DecenaIng(uni, dec)
            unidad = UnidadIng(uni, dec)
            Select Case Grupo
                Case 1
                    If cen + dec = 0 And uni = 1 Then
                        Miles = "trillion, "
                    ElseIf uni + dec + cen >= 1 Then
                        Miles = "trillions, "
                    End If
                Case 2
                    If cen + dec = 0 And uni = 1 Then
                        Miles = "billion, "
                    ElseIf uni + dec + cen >= 1 Then
                        Miles = "billions, "
                    End If
                Case 3
                    If cen + dec = 0 And uni = 1 Then
                        Miles = "million, "
                    ElseIf cen > 0 Or dec > 0 Or uni > 1 Then
                        Miles = "millions, "
                    End If
                Case 4
                    If uni + dec + cen >= 1 Then
                        ' The thousands scale word carries a comma here, unlike the Spanish "mil
                        ' ", so 1234 gives "one thousand, two hundred thirty four ".
                        Miles = "thousand, "
                    End If
                Case 5
                    If uni + dec + cen >= 1 Then
                        Miles = ""
                    End If
            End Select
            Grupo = Grupo + 1
            GrupoNumeros = GrupoNumeros & centena & decena & unidad & Miles
            Miles = ""
            unidad = ""
            decena = ""
            centena = ""
        Loop
        NumLetDIng = GrupoNumeros
    End Function
    ''' <summary>
    ''' A hundreds digit of 1 reads "cien" only when the tens and units are both zero: 100 gives
    ''' "cien" and 115 gives "ciento quince". A zero digit gives "".
    ''' </summary>
    Private Function Centena(ByVal uni As Integer, ByVal dec As Integer,
    ByVal cen As Integer) As String
        Dim Frase As String
        Select Case cen
            Case 1
                If dec + uni = 0 Then
                    Frase = "cien "
                Else
                    Frase = "ciento "
                End If
            Case 2
                Frase = "doscientos "
            Case 3
                Frase = "trescientos "
            Case 4
                Frase = "cuatrocientos "
            Case 5
                Frase = "quinientos "
            Case 6
                Frase = "seiscientos "
            Case 7
                Frase = "setecientos "
            Case 8
                Frase = "ochocientos "
            Case 9
                Frase = "novecientos "
            Case Else
                Frase = ""
        End Select
        Centena = Frase
    End Function

    ''' <summary>
    ''' Teens up to 15 are complete words. For 16 to 19 and 21 to 29 this returns only a prefix
    ''' ("dieci", "veinti") that Unidad completes with no space, so 17 gives "diecisiete" and 21
    ''' gives "veintiun". From 31 up, a non-zero units digit adds "y ", as in 35 giving "treinta y
    ''' cinco".
    ''' </summary>
    Private Function Decena(ByVal uni As Integer, ByVal dec As Integer) As String
        Dim Frase As String = ""
        Select Case dec
            Case 1
                Select Case uni
                    Case 0
                        Frase = "diez "
                    Case 1
                        Frase = "once "
                    Case 2
                        Frase = "doce "
                    Case 3
                        Frase = "trece "
                    Case 4
                        Frase = "catorce "
                    Case 5
                        Frase = "quince "
                    Case 6 To 9
                        Frase = "dieci"
                End Select
            Case 2
                If uni = 0 Then
                    Frase = "veinte "
                ElseIf uni > 0 Then
                    Frase = "veinti"
                End If
            Case 3
                Frase = "treinta "
            Case 4
                Frase = "cuarenta "
            Case 5
                Frase = "cincuenta "
            Case 6
                Frase = "sesenta "
            Case 7
                Frase = "setenta "
            Case 8
                Frase = "ochenta "
            Case 9
                Frase = "noventa "
            Case Else
                Frase = ""
        End Select
        If uni > 0 And dec > 2 Then
            Frase = Frase & "y "
        End If
        Decena = Frase
    End Function

    Private Function Unidad(ByVal uni As Integer, ByVal dec As Integer) As String
        Dim Frase As String = ""
        ' Units 1 to 5 are skipped when the tens digit is 1, because Decena already spelled 11 to
        ' 15. Units 6 to 9 are always written, since "dieci" needs them.
        If dec <> 1 Then
            Select Case uni
                Case 1
                    ' "un" rather than "uno", so it reads correctly before a scale word or
                    ' currency name.
                    Frase = "un "
                Case 2
                    Frase = "dos "
                Case 3
                    Frase = "tres "
                Case 4
                    Frase = "cuatro "
                Case 5
                    Frase = "cinco "
            End Select
        End If
        Select Case uni
            Case 6
                Frase = "seis "
            Case 7
                Frase = "siete "
            Case 8
                Frase = "ocho "
            Case 9
                Frase = "nueve "
        End Select
        Unidad = Frase
    End Function

    ''' <summary>
    ''' Adds "s," after a final vowel and "es," otherwise, using a case-insensitive test: "Peso"
    ''' becomes "Pesos," and "Dolar" becomes "Dolares,". The trailing comma is part of the output.
    ''' Null, empty or all-blank input returns "".
    ''' </summary>
    Private Function Plural(ByVal Palabra As String) As String
        Dim Frase As String, Pos As Integer
        Frase = ""
        If Len(Trim(Palabra)) > 0 Then
            Pos = InStr(1, "aeiou", Right(Palabra, 1), vbTextCompare)
            If Pos > 0 Then
                Frase = Palabra & "s,"
            Else
                Frase = Palabra & "es,"
            End If
        End If
        Plural = Frase
    End Function

    ''' <summary>
    ''' The uni and dec arguments don't affect the result; the hundreds word depends only on cen.
    ''' </summary>
    Private Function CentenaIng(ByVal uni As Integer, ByVal dec As Integer, ByVal cen As Integer) As String
        Dim Frase As String
        Select Case cen
            Case 1
                Frase = "one hundred "
            Case 2
                Frase = "two hundred "
            Case 3
                Frase = "three hundred "
            Case 4
                Frase = "four hundred "
            Case 5
                Frase = "five hundred "
            Case 6
                Frase = "six hundred "
            Case 7
                Frase = "seven hundred "
            Case 8
                Frase = "eight hundred "
            Case 9
                Frase = "nine hundred "
            Case Else
                Frase = ""
        End Select
        CentenaIng = Frase
    End Function
    Private Function DecenaIng(ByVal uni As Integer, ByVal dec As Integer) As String
        Dim Frase As String
        Frase = ""
        Select Case dec
            ' Tens digit 1 covers all of 10 to 19 here, so UnidadIng writes nothing for those
            ' values.
            Case 1
                Select Case uni
                    Case 0
                        Frase = "ten "
                    Case 1
                        Frase = "eleven "
                    Case 2
                        Frase = "twelve "
                    Case 3
                        Frase = "thirteen "
                    Case 4
                        Frase = "fourteen "
                    Case 5
                        Frase = "fifteen "
                    Case 6
                        Frase = "sixteen "
                    Case 7
                        Frase = "seventeen "
                    Case 8
                        Frase = "eighteen "
                    Case 9
                        Frase = "nineteen "
                End Select
            Case 2
                Frase = "twenty "
            Case 3
                Frase = "thirty "
            Case 4
                Frase = "forty "
            Case 5
                Frase = "fifty "
            Case 6
                Frase = "sixty "
            Case 7
                Frase = "seventy "
            Case 8
                Frase = "eighty "
            Case 9
                Frase = "ninety "
            Case Else
                Frase = ""
        End Select
        DecenaIng = Frase
    End Function
    Private Function UnidadIng(ByVal uni As Integer, ByVal dec As Integer) As String
        Dim Frase As String
        Frase = ""
        If dec <> 1 Then
            Select Case uni
                Case 1
                    Frase = "one "
                Case 2
                    Frase = "two "
                Case 3
                    Frase = "three "
                Case 4
                    Frase = "four "
                Case 5
                    Frase = "five "
            End Select
        End If
        ' Both units blocks are guarded by dec <> 1, so teens get no extra units word: 16 gives
        ' just "sixteen".
        If dec <> 1 Then
            Select Case uni
                Case 6
                    Frase = "six "
                Case 7
                    Frase = "seven "
                Case 8
                    Frase = "eight "
                Case 9
                    Frase = "nine "
            End Select
        End If
        UnidadIng = Frase
    End Function
    ''' <summary>
    ''' Always adds "s," to any non-blank word ("Dollar" becomes "Dollars,", "Cent" becomes
    ''' "Cents,"). Blank or empty input returns "".
    ''' </summary>
    Private Function PluralIng(ByVal Palabra As String) As String
        Dim Frase As String

        Frase = ""
        If Len(Trim(Palabra)) > 0 Then
            Frase = Palabra & "s,"
        End If
        PluralIng = Frase

    End Function

End Class
