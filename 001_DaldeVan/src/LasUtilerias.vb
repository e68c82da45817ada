' Backs Excel worksheet functions, registered through Excel-DNA attributes, that compute or read
' RFC and CURP identifiers, plus a check of a start date and day count against today. When the
' module initializes, encoded strings are decoded into file paths. Each worksheet function first
' confirms its path exists, then calls a calculator defined elsewhere. Any exception becomes 0,
' Nothing or an empty result, and a missing file raises a critical message box. ValidaUsuario
' reads three stored values, decodes them and compares them with the current date, and every
' encode, decode, read and write goes through a fresh UtilCodEqTELRARA instance.
Imports ExcelDna.Integration

Partial Public Module LasUtilerias


#Region "Variables para trabajar con la Definición de AREAS de LICENCIAMIENTO"

    ''' <summary>
    ''' Module fields initialize in the order they are written, so each encoded value must stay
    ''' above the field that decodes it. If any DesencriptaTELRARA call here throws, the module fails to
    ''' initialize and every worksheet function in it fails with it.
    ''' </summary>
    Private Rutaisam As String = "6UAxmiA404ZsbmRN6EAC+/0d4N94GHZFTXwjqtK8BPs="
    ''' <summary>
    ''' InternoEnDll is the path that both EdadPorElRFC and AntigPorElRFC test with File.Exists
    ''' before calculating; all four path fields are decoded with the same type value 77.
    ''' </summary>
    Private InternoEnDll As String = DesencriptaTELRARA(77, Rutaisam)

    Private Rutanyta As String = "nPqp8ANEN4i7O5WEnvchiKmvUSyWfIY1ijylfpur82hqkmimW4OruOMWduku+zWS"
    ''' <summary>
    ''' InternoEnTDI gates CalcCURP alone, so that function can fail on installation while the
    ''' others still work.
    ''' </summary>
    Private InternoEnTDI As String = DesencriptaTELRARA(77, Rutanyta)


    Private Rutainfntd As String = "zZacev20OPSW+RL84SbOdA=="
    Private Rutadirnt As String = "9hay0gcJIW6Er6XyNKl+iw=="

    ''' <summary>
    ''' ExternoEnBase gates CalcRFC and DatosExtraCURP, while ExternoEnBase0 gates CalcRFCPM; each
    ''' decode depends only on its own encoded field declared just above.
    ''' </summary>
    Private ExternoEnBase As String = DesencriptaTELRARA(77, Rutainfntd)
    Private ExternoEnBase0 As String = DesencriptaTELRARA(77, Rutadirnt)

    ''' <summary>
    ''' Every worksheet function below writes one of these shared fields and returns it in the next
    ''' statement, so an earlier call's value is not returned, though the fields keep their last
    ''' value afterwards.
    ''' </summary>
    Private strRetorno As String = String.Empty
    Private intRetorno As Integer = 0

    ''' <summary>
    ''' Given-name words held in upper case, each with one trailing space, the same form used by
    ''' every word list in this region.
    ''' </summary>
    Public strArOtrasPalab() As String = {"JOSE ", "MARIA ", "J ", "MA "}

    Public strArCarEsp() As String = {"’"}
    ''' <summary>
    ''' Runs of two through seven spaces, shortest first.
    ''' </summary>
    Public strArCarEspac() As String = {"  ", "   ", "    ", "     ", "      ",
        "       "}
    Public strArCarEspec() As String = {".", ",", "/", "-"}
    ''' <summary>
    ''' Surname particles in upper case with a trailing space, ordered from seven characters (DE LAS
    ''' ) down to two (Y ), so multi-word particles such as DE LAS appear before their shorter
    ''' pieces DE and LA.
    ''' </summary>
    Public strArPalab02() As String =
                                   {"DE LAS ", "DE LOS ", "VANDER ", "DE LA ",
                                    "DEGLI ", "DELLA ", "DALL ",
                                    "DEL ", "MAC ", "VON ",
                                    "VAN ", "VAM ", "DES ",
                                    "LOS ", "LAS ", "LES ",
                                    "DAS ", "DER ", "DIE ",
                                    "DA ", "DU ", "LE ",
                                    "MC ", "LA ", "DE ",
                                    "DI ", "DD ", "EL ",
                                    "D ", "Y "}
    ''' <summary>
    ''' Mixes three-character particles with the DE LA, DE LAS and DE LOS forms, and adds EN, AL and
    ''' CD, which strArPalab02 does not contain.
    ''' </summary>
    Public strArPalab03() As String =
                                   {"DE LA ", "DE LAS ", "DE LOS ",
                                    "DA ", "DU ", "LE ", "MC ",
                                    "EL ", "LA ", "DE ",
                                    "DI ", "DD ", "EN ", "AL ", "CD "}
    ''' <summary>
    ''' From here on, the number in the name matches the length of each entry with its trailing
    ''' space: four for DEL, five for DALL, up to twelve for COOPERATIVA; strArPalab09 departs from
    ''' that, mixing COMPANY at eight characters with nine-character words.
    ''' </summary>
    Public strArPalab04() As String =
                                   {"DEL ", "MAC ", "VON ",
                                    "VAN ", "VAM ", "DES ",
                                    "LOS ", "LAS ", "LES ",
                                    "DAS ", "DER ", "DIE ",
                                    "CIA ", "SOC ", "CON ",
                                    "POR ", "SUS ", "THE "}
    Public strArPalab05() As String = {"DALL ", "COOP ", "PARA "}
    Public strArPalab06() As String = {"DEGLI ", "DELLA "}
    Public strArPalab07() As String = {"VANDER "}
    Public strArPalab08() As String = {"COMPANY "}
    ''' <summary>
    ''' COMPAÑIA appears both with Ñ and with &amp; in its place, plus the plain N form, so each
    ''' spelling has its own entry.
    ''' </summary>
    Public strArPalab09() As String = {"COMPANY ", "COMPA&IA ",
        "COMPANIA ", "COMPAÑIA ",
        "SOCIEDAD "}
    Public strArPalab12() As String = {"COOPERATIVA "}
    ''' <summary>
    ''' Same particles in the same order as strArPalab02, but with a space on both sides, so an
    ''' entry cannot occur at the very start of a string that has no leading space.
    ''' </summary>
    Public strArPalabras() As String =
                                   {" DE LAS ", " DE LOS ",
                                    " VANDER ", " DE LA ",
                                    " DEGLI ", " DELLA ", " DALL ",
                                    " DEL ", " MAC ", " VON ",
                                    " VAN ", " VAM ", " DES ",
                                    " LOS ", " LAS ", " LES ",
                                    " DAS ", " DER ", " DIE ",
                                    " DA ", " DU ", " LE ",
                                    " MC ", " LA ", " DE ",
                                    " DI ", " DD ", " EL ",
                                    " D ", " Y "}

#End Region

#Region "Definiciones para LICENCIAMIENTO"

    Private NombreTemp As String = ""
    Private ApellidoPaternoTemp As String = ""
    Private ApellidoMaternoTemp As String = ""


    ' Declaraciones para el Licenciamiento TELRARA 
    Public objLicenciaDestino As String
    ''' <summary>
    ''' Filled by ValidaUsuario: objLicenciaDestino with the decoded day count and
    ''' objLicenciaRegistrada with the decoded value read under CarpetaLicAsignada; DestinoFinal,
    ''' LaFechActual and DiasQueFaltan hold its later results for other code to read.
    ''' </summary>
    Public objLicenciaRegistrada As String
    Public DestinoFinal As Integer
    Public LaRutaDameRegistro As String

    Public LaRutaEscribeRegistro As String
    Public LaFechActual As Date
    Public DiasQueFaltan As Integer
    Public EncripTlac As String = "wI1NhjOVc5Te0JIxwgVZEA=="
    ''' <summary>
    ''' An Integer field set from a String decode, so the text is converted implicitly and a
    ''' non-numeric result throws during module initialization; it must stay below EncripTlac, and
    ''' it supplies the decode type for DameLlaveFinal and DameLlaveActiv.
    ''' </summary>
    Public TipoNacTlac As Integer = DesencriptaTELRARA(2, EncripTlac)


    Friend ReadOnly Property CarpetaLicencia() As String
        Get
            Return "6n9bvxXxsMVakPYsTbdOCDEJ2whd2uj6T0yBbIKOE"
        End Get

    End Property

    Friend ReadOnly Property SeccionDeLicencia() As String
        Get
            Return "iHbcEPewYEsRiStTMgA6xA"
        End Get

    End Property

#End Region


#Region "Definiciones para Rutina de Licenciamiento y Otras Utilidades"

    ''' <summary>
    ''' CarpetaBaseLic followed by SeccionDeLicInstal forms Software\Microsoft\VBTD, the path that
    ''' all three readers and ValidaUsuario's write use; the leading backslash in SeccionDeLicInstal
    ''' supplies the separator.
    ''' </summary>
    Friend ReadOnly Property CarpetaBaseLic() As String
        Get
            Return "Software\Microsoft"
        End Get

    End Property


    Friend ReadOnly Property SeccionDeLicInstal() As String
        Get
            Return "\VBTD"
        End Get

    End Property

    ''' <summary>
    ''' These value names are returned as stored text with no decoding, unlike the path fields
    ''' above, and are passed directly to DameRegedTELRARA or EscribeRegedTELRARA.
    ''' </summary>
    Friend ReadOnly Property SerieVerificada() As String
        Get
            Return "0mHURErKm4y3U3k2k6Q"
        End Get

    End Property

    Friend ReadOnly Property SerieVerifMinima() As String
        Get
            Return "AQnz5a83f64AdtCPGaFOf8YSUaOGRQeZehGqlLVYKY"
        End Get

    End Property

    Friend ReadOnly Property SerieDestinoVerificado() As String
        Get
            Return "uESvJyCnuXrmWzrxDjZjGQ"
        End Get

    End Property

    Friend ReadOnly Property CarpetaLicAsignada() As String
        Get
            Return "xzabzA8nbulwR2uspviUJYy5Npr3Fpwm6i54M7pX5M"

        End Get

    End Property

    Friend ReadOnly Property CarpetaCripto() As String
        Get
            Return "BDXDr6Y2cCSnF6QGYZHcc1KO7hjbVPsgGt93hxQHw"

        End Get

    End Property

    Friend ReadOnly Property SeccionDeCripto() As String
        Get
            Return "XSAKo8vYPphNlWhCFSNP105RH1CcHIg0XdWYnxavrMc"

        End Get

    End Property


    Friend ReadOnly Property AreaDeEquipo() As String
        Get
            Return "HN54k0B0nQrhhjc3xj1ig"

        End Get

    End Property


    Friend ReadOnly Property AreaDelRFC() As String
        Get
            Return "unJ8cgLAZq6AnCkf0oM5"

        End Get

    End Property


#End Region


    ''' <summary>
    ''' A new UtilCodEqTELRARA instance is created on every call, and no state is kept between calls.
    ''' </summary>
    Private Function EncriptaTELRARA(ByVal TipoDeDato As Integer, _
                              ByVal DatoAEncriptar As String) As String

        Dim objEncripta As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        EncriptaTELRARA = objEncripta.EncriptaTELRARA(TipoDeDato, DatoAEncriptar)
    End Function

    ''' <summary>
    ''' Runs during module initialization as well as from the readers, since the field initializers
    ''' above call it before any worksheet function can.
    ''' </summary>
    Private Function DesencriptaTELRARA(ByVal TipoDeDato As Integer, _
                              ByVal DatoADesencriptar As String) As String
        Dim objDesencripta As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        DesencriptaTELRARA = objDesencripta.DesencriptaTELRARA(TipoDeDato, DatoADesencriptar)
    End Function

    ''' <summary>
    ''' Reads the value named by SerieDestinoVerificado under the shared path, decodes it with
    ''' TipoNacTlac and trims it; ValidaUsuario turns the result into the day count with CInt. The
    ''' path goes into the public LaRutaDameRegistro field, which each of the three readers
    ''' overwrites with the same text.
    ''' </summary>
    Friend Function DameLlaveFinal() As String
        Dim LlaveCod As String = String.Empty
        Dim LlaveDecod As String = String.Empty

        LaRutaDameRegistro = CarpetaBaseLic & SeccionDeLicInstal
        If String.IsNullOrEmpty(LaRutaDameRegistro) = False Then
            LlaveCod = DameRegedTELRARA(LaRutaDameRegistro, SerieDestinoVerificado)
            LlaveDecod = Trim(DesencriptaTELRARA(TipoNacTlac, LlaveCod))
        Else
            LlaveDecod = ""
        End If

        Return LlaveDecod
    End Function

    ''' <summary>
    ''' Same steps as DameLlaveFinal, but for the value named by CarpetaLicAsignada.
    ''' </summary>
    Friend Function DameLlaveActiv() As String
        Dim LlaveCod As String = String.Empty
        Dim LlaveDecod As String = String.Empty

        LaRutaDameRegistro = CarpetaBaseLic & SeccionDeLicInstal
        If String.IsNullOrEmpty(LaRutaDameRegistro) = False Then
            LlaveCod = DameRegedTELRARA(LaRutaDameRegistro, CarpetaLicAsignada)
            LlaveDecod = Trim(DesencriptaTELRARA(TipoNacTlac, LlaveCod))
        Else
            LlaveDecod = ""
        End If

        Return LlaveDecod
    End Function


    ''' <summary>
    ''' Reads the value named by SerieVerifMinima and decodes it with type 2 given directly, not
    ''' TipoNacTlac; ValidaUsuario parses the result with CDate as the period's start, so the text
    ''' must be a date CDate accepts under the current culture.
    ''' </summary>
    Friend Function DameLaFechaMinima() As String
        Dim LlaveCod As String = String.Empty
        Dim LlaveDecod As String = String.Empty

        LaRutaDameRegistro = CarpetaBaseLic & SeccionDeLicInstal
        If String.IsNullOrEmpty(LaRutaDameRegistro) = False Then
            LlaveCod = DameRegedTELRARA(LaRutaDameRegistro, SerieVerifMinima)
            LlaveDecod = Trim(DesencriptaTELRARA(2, LlaveCod))
        Else
            LlaveDecod = ""
        End If

        Return LlaveDecod
    End Function

    ''' <summary>
    ''' The three readers run first, then their results are converted; CInt on a non-numeric day
    ''' count or CDate on an unparsable date throws out of this Sub, which has no handler, before
    ''' any comparison is made.
    ''' </summary>
    Public Sub ValidaUsuario()
        LaFechActual = Date.Now

        objLicenciaDestino = DameLlaveFinal()
        objLicenciaRegistrada = DameLlaveActiv()

        Dim LaFechMinima As String = DameLaFechaMinima()

        DestinoFinal = CInt(objLicenciaDestino)
        Dim LaFechIniciomin As Date = CDate(LaFechMinima)
        ' For example, a start date ten days before today with DestinoFinal of 30 gives an end
        ' twenty days ahead, so DiasQueFaltan becomes 20 and nothing else happens; with
        ' DestinoFinal of 10 the difference is zero or less and the expiry branch runs.
        Dim LaFechFinal As Date = LaFechIniciomin.AddDays(DestinoFinal)

        ' Counts from LaFechActual to LaFechFinal, so the result is positive while the end lies
        ' ahead and zero or negative once it is reached or passed; the Long from DateDiff is
        ' narrowed into the Integer field.
        DiasQueFaltan = DateDiff(DateInterval.Day, LaFechActual, LaFechFinal)
        DiasQueFaltan = Format(CInt(DiasQueFaltan), "000")

        ' Zero counts as expired, not only negative values. The fixed encoded marker is written
        ' under SerieVerificada first, and only then are RegresaAtributos and InstalAtributos
        ' called, in that order.
        If Not (DiasQueFaltan > 0) Then
            LaRutaEscribeRegistro = CarpetaBaseLic & SeccionDeLicInstal
            EscribeRegedTELRARA(LaRutaEscribeRegistro, SerieVerificada, "ZXalaaeFCmkBQ6uwmAPnxA==")
            RegresaAtributos()
            InstalAtributos()
        Else


        End If
    End Sub

    ''' <summary>
    ''' Forwards to IngresaReged on a fresh UtilCodEqTELRARA and returns its String result, which
    ''' ValidaUsuario does not read.
    ''' </summary>
    Private Function EscribeRegedTELRARA(ByVal SubLlave As String, ByVal NombreDato As String, ByVal ValorDato As String) As String
        Dim objEscribe As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        EscribeRegedTELRARA = objEscribe.IngresaReged(SubLlave, NombreDato, ValorDato)
    End Function

    ''' <summary>
    ''' Forwards to DameReged on a fresh instance; the three readers pass whatever it returns
    ''' straight into DesencriptaTELRARA with no check in between.
    ''' </summary>
    Private Function DameRegedTELRARA(ByVal SubLlave As String, ByVal NombreDato As String) As String
        Dim objDame As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        DameRegedTELRARA = objDame.DameReged(SubLlave, NombreDato)
    End Function

    <ExcelFunction(Description:="Calcula la edad que tienen las Personas Físicas a partir de su número de RFC y la Fecha o Día ACTUAL, el Parámetro mínimo es de 10 dígitos en la parte izquierda del dato a calcular: 4 Letras y 6 Números, por lo que no importa si no cuenta con Homoclave y Dígito verificador", HelpTopic:="https://ayuda.example/edad-por-el-rfc.html", Category:="TELRARA-Utilerías")> _
    Public Function EdadPorElRFC( _
            <ExcelArgument(Description:="Ingrese ó indique el RFC (Registro Federal de Causantes) de la Persona Física, puede ser un Texto escrito directamente ó bien, una Celda calculada con la Función: ""CalcRFC""")> _
            ByVal RFC As String, _
            <ExcelArgument(Description:="Ingrese ó indique el Resultado que espera recibir; UN número del 1 al 3, de los siguientes Parámetros: 1.- Para obtener los AÑOS, 2.- La fracción en Meses completos y 3.- La fracción en Días del Mes incompleto")> _
            ByVal Resultado As Integer) As Integer

        ' File.Exists returns False rather than throwing for a missing, empty or inaccessible
        ' path, so a bad decoded path leads to the message box branch. Any exception inside
        ' LaEdadPorElRFC becomes 0, which the sheet cannot tell apart from a real result of 0.
        If System.IO.File.Exists(InternoEnDll) = True Then
            Try
                intRetorno = LaEdadPorElRFC(RFC, Resultado)
            Catch ex As Exception
                intRetorno = 0
            End Try
            Return intRetorno
        Else
            ' MsgBox is modal and shown on each call, so every formula cell using this function
            ' raises its own dialog during recalculation while the file is absent.
            MsgBox("El Programa NO cuenta con la Instalación" & vbCrLf & _
                        "correctamente configurada.", MsgBoxStyle.Critical, _
                        "ERROR DE INSTALACION")
            Return 0
        End If

    End Function

    <ExcelFunction(Description:="Calcula el CURP (Personas Físicas) se incluye el Digito 17 (La Homoclave) y el Digito 18 (Digito Verificador) para usos comparativos contra el Registro verdadero del Causante; el cálculo es sin validez legal, su uso puede ser aplicado a cálculos masivos", HelpTopic:="https://ayuda.example/calcular-el-curp.html", Category:="TELRARA-Utilerías")> _
    Public Function CalcCURP( _
            <ExcelArgument(Description:="Ingrese el Nombre ó los Nombres de la Persona a la que se va a calcular el CURP, debe hacerlo tal como aparece en su Acta de Nacimiento ó Documento probatorio")> _
            ByVal Nombre As String, _
           <ExcelArgument(Description:="Ingrese el ó los Apellidos Paternos, en los casos de  apellidos compuestos, (dos ó más palabras), se debe(n) capturar sin separarlos y en el campo especifico (Paterno ó Materno)")> _
            ByVal ApellidoPaterno As String, _
           <ExcelArgument(Description:="Ingrese el ó los Apellidos Maternos, en los casos de  apellidos compuestos, (dos ó más palabras), se debe(n) capturar sin separarlos y en el campo especifico (Paterno ó Materno)")> _
           ByVal ApellidoMaterno As String, _
           <ExcelArgument(Description:="Ingrese la Fecha de Nacimiento de la Persona; en formato: DD-MM-AAAA ó DD/MM/AAAA, en UNA sola Celda")> _
           ByVal FechaDeNacimiento As Date, _
            <ExcelArgument(Description:="Ingrese el Género de la Persona, como: HOMBRE ó MUJER, en Mayúsculas ó Minúsculas, ó bien escriba una H ó M si lo desea")> _
            ByVal HoM As String, _
            <ExcelArgument(Description:="Ingrese el Estado de Nacimiento de la Persona; DEBE ser en acuerdo a una Validación y el formato que se indica en el Archivo: ""ValidadoresTDI.txt"" que se encuentra en la Carpeta ""Asist"" de este Programa")> _
            ByVal Estado As String) As String

        ' Gated by InternoEnTDI rather than InternoEnDll. An exception returns Nothing while a
        ' missing file returns an empty string, so the two failures come back as different values.
        If System.IO.File.Exists(InternoEnTDI) = True Then
            Try
                strRetorno = CalculaCURP(Nombre, ApellidoPaterno, ApellidoMaterno, FechaDeNacimiento, HoM, Estado)
            Catch ex As Exception
                strRetorno = Nothing
            End Try
            Return strRetorno
        Else
            MsgBox("El Programa NO cuenta con la Instalación" & vbCrLf & _
                        "correctamente configurada.", MsgBoxStyle.Critical, _
                        "ERROR DE INSTALACION")
            Return ""
        End If

    End Function

    <ExcelFunction(Description:="Calcula el RFC (Personas Físicas) incluido el Digito Verificador, para usos comparativos contra el Registro verdadero del Causante; el cálculo es sin validez legal, su uso puede ser aplicado a cálculos masivos", HelpTopic:="https://ayuda.example/calcular-el-rfc.html", Category:="TELRARA-Utilerías")> _
    Public Function CalcRFC( _
           <ExcelArgument(Description:="Ingrese el Nombre ó los Nombres de la Persona a la que se va a calcular el RFC, debe hacerlo tal como aparece en su Acta de Nacimiento ó Documento probatorio")> _
           ByVal Nombre As String, _
          <ExcelArgument(Description:="Ingrese el ó los Apellidos Paternos, en los casos de  apellidos compuestos, (dos ó más palabras), se debe(n) capturar sin separarlos y en el campo especifico (Paterno ó Materno)")> _
           ByVal ApellidoPaterno As String, _
          <ExcelArgument(Description:="Ingrese el ó los Apellidos Maternos, en los casos de  apellidos compuestos, (dos ó más palabras), se debe(n) capturar sin separarlos y en el campo especifico (Paterno ó Materno)")> _
          ByVal ApellidoMaterno As String, _
          <ExcelArgument(Description:="Ingrese la Fecha de Nacimiento de la Persona; en formato: DD-MM-AAAA ó DD/MM/AAAA, en UNA sola Celda")> _
          ByVal FechaDeNacimiento As Date) As String


        ' Shares the ExternoEnBase check with DatosExtraCURP; CalculaRFC receives
        ' FechaDeNacimiento already typed as Date by the parameter declaration.
        If System.IO.File.Exists(ExternoEnBase) = True Then
            Try
                strRetorno = CalculaRFC(Nombre, _
                                        ApellidoPaterno, _
                                        ApellidoMaterno, _
                                        FechaDeNacimiento)
            Catch ex As Exception
                strRetorno = Nothing
            End Try
            Return strRetorno
        Else
            MsgBox("El Programa NO cuenta con la Instalación" & vbCrLf & _
                    "correctamente configurada.", MsgBoxStyle.Critical, _
                    "ERROR DE INSTALACION")
            Return ""
        End If

    End Function

    <ExcelFunction(Description:="Calcula el RFC (Persona Moral) con la Homo clave y el Digito Verificador; para uso comparativo sin validez legal, indique las palabras del Nombre COMPLETO tal como fue registrado, el Tipo de Sociedad asignada y la Fecha que Inicio sus operaciones", HelpTopic:="https://ayuda.example/calcular-rfc-de-pm.html", Category:="TELRARA-Utilerías")> _
    Public Function CalcRFCPM( _
           <ExcelArgument(Description:="Ingrese el Nombre completo de la Persona Moral a la que se va a calcular el RFC, debe hacerlo tal como aparece en su Acta Constitutiva ó Documento probatorio")> _
           ByVal NombrePM As String, _
         <ExcelArgument(Description:="Ingrese el Tipo de Sociedad en acuerdo a una Validación, con el formato que se indica en el Archivo: ""ValidadoresTDI.txt"" que se encuentra en la Carpeta ""Asist"" de este Programa")> _
         ByVal TipoDeSociedad As String, _
          <ExcelArgument(Description:="Ingrese la Fecha de Constitución de la Persona Moral; en formato: DD-MM-AAAA ó DD/MM/AAAA, en UNA sola Celda")> _
          ByVal InicioOperacionesEl As Date) As String


        ' Only this function tests ExternoEnBase0, and it calls CalculaRFCPM qualified by
        ' MasUtilerias, as AntigPorElRFC does for AntiguedPorElRFC.
        If System.IO.File.Exists(ExternoEnBase0) = True Then
            Try
                strRetorno = MasUtilerias.CalculaRFCPM(NombrePM, TipoDeSociedad, InicioOperacionesEl)
            Catch ex As Exception
                strRetorno = Nothing
            End Try
            Return strRetorno
        Else
            MsgBox("El Programa NO cuenta con la Instalación" & vbCrLf & _
                    "correctamente configurada.", MsgBoxStyle.Critical, _
                    "ERROR DE INSTALACION")
            Return ""
        End If
    End Function

    <ExcelFunction(Description:="Calcula la antigüedad que tienen las Personas Morales a partir del número de RFC, el Parámetro mínimo es de 9 dígitos a la parte izquierda del dato a calcular: 3 Letras y 6 Números, por lo que no importa si no cuenta con Homoclave y Dígito verificador", HelpTopic:="https://ayuda.example/antiguedad-por-el-rfc-de-pm.html", Category:="TELRARA-Utilerías")> _
    Public Function AntigPorElRFC( _
            <ExcelArgument(Description:="Ingrese ó indique el RFC (Registro Federal de Causantes) de la Persona Moral, puede ser un Texto escrito directamente ó bien, una Celda calculada con la Función: ""CalcRFCPM""")> _
            ByVal RFC As String, _
            <ExcelArgument(Description:="Ingrese ó indique el Resultado que espera recibir; UN número del 1 al 3, de los siguientes Parámetros: 1.- Para obtener los AÑOS, 2.- La fracción en Meses completos y 3.- La fracción en Días del Mes incompleto")> _
            ByVal Resultado As Integer) As Integer


        ' Uses the same InternoEnDll check as EdadPorElRFC, so both age functions fail together
        ' when that file is absent; exceptions map to 0 here too.
        If System.IO.File.Exists(InternoEnDll) = True Then
            Try
                intRetorno = MasUtilerias.AntiguedPorElRFC(RFC, Resultado)
            Catch ex As Exception
                intRetorno = 0
            End Try
            Return intRetorno
        Else
            MsgBox("El Programa NO cuenta con la Instalación" & vbCrLf & _
                        "correctamente configurada.", MsgBoxStyle.Critical, _
                        "ERROR DE INSTALACION")
            Return 0
        End If

    End Function

    <ExcelFunction(Description:="Extrae Datos ya integrados al CURP que tienen las Personas Físicas, para GENERAR el RFC o para verificar (AMBOS) CON el CURP DECLARADO, Parámetro mínimo, 18 dígitos totales: 4 Letras y 6 Números, más 6 Letras, 1 digito Alfanumérico y 1 Numero", HelpTopic:="https://ayuda.example/extraer-datos-del-curp.html", Category:="TELRARA-Utilerías")> _
    Public Function DatosExtraCURP( _
            <ExcelArgument(Description:="Ingrese ó indique el CURP (Clave Única del Registro de Población) de la Persona Física, debe ser un Texto escrito directamente en la celda ó bien, una Celda que ya contenga el dato correspondiente")> _
            ByVal CURP As String, _
            <ExcelArgument(Description:="Ingrese ó indique el Resultado que espera recibir; con UN número de los siguientes Parámetros: 1.- Para obtener la Fecha de Nacimiento, 2.- Para el Genero personal, 3.- El Estado de Nacimiento o 4.- La Homonimia")> _
            ByVal Resultado As Integer) As String

        ' Exceptions return Nothing, but a missing file returns the text 0 from CStr(0), unlike
        ' the empty string that the other text-returning functions give.
        If System.IO.File.Exists(ExternoEnBase) = True Then
            Try
                strRetorno = DatosExtraidCURP(CURP, Resultado)
            Catch ex As Exception
                strRetorno = Nothing
            End Try
            Return strRetorno
        Else
            MsgBox("El Programa NO cuenta con la Instalación" & vbCrLf & _
                        "correctamente configurada.", MsgBoxStyle.Critical, _
                        "ERROR DE INSTALACION")
            Return CStr(0)
        End If
    End Function


End Module
