' Shows a licence-status window and runs the licence check. When the form loads,
' DeterminaVersOffice starts Excel through interop and records its version in strEVersion and
' intEVersion. Me_Load then either refuses an old version or calls ValidateKey. ValidateKey reads
' encrypted values from the registry and from per-user VB settings and decrypts them. It cuts the
' installed key into fixed-width fields, works out the days remaining, and either fills the labels
' or writes a fixed marker, calls RegresaAtributos and InstalAtributos, and closes. Most state is
' kept in Shared fields, which ValidateKey, DamEsteIDEquipo and StartEmail read and overwrite in
' turn.
Imports System.Text

Public Class frmCargaDaldeVan
    ''' <summary>
    ''' Encrypted seed text. Shared initializers run top to bottom, so this must stay above
    ''' TipoNacTlac, which decrypts it in mode 2 at type initialisation.
    ''' </summary>
    Public Shared EncripTlac As String = "wI1NhjOVc5Te0JIxwgVZEA=="
    ''' <summary>
    ''' Mode number passed to DesencriptaTELRARA by DameLlaveActiv, DameLlaveFinal,
    ''' DameLaVerificacion and ValidateKey. CInt throws if the decrypted text is not numeric, which
    ''' would fail type initialisation of the whole form class.
    ''' </summary>
    Public Shared TipoNacTlac As Integer = CInt(DesencriptaTELRARA(2, EncripTlac))
    Public Shared RfcTemp As String = "XAXX010101000"
    ''' <summary>
    ''' Initial equipment code, derived from RfcTemp as declared above. ValidateKey later keeps only
    ''' characters 11–15 of it, and recomputes it from the activation RFC when that slice is empty
    ''' or equals a fixed text.
    ''' </summary>
    Public Shared IDdelEquipo As String = DamElIDEquipo(RfcTemp, 5)
    ''' <summary>
    ''' Shared working state for the licence check. The two registry path fields are reassigned
    ''' before almost every read or write, because the Dame* helpers overwrite LaRutaDameRegistro.
    ''' Rfc is set by ValidateKey and must exist before DamEsteIDEquipo runs.
    ''' </summary>
    Public Shared LaRutaDameRegistro, LaRutaEscribeRegistro As String, Contratante, ElRfcAsignado As String, RfcIngresado, EsElContratante, Rfc, EsElIDRealDeLaPC As String, IDRealDeLaPC, objVerifLicenciaDestino, EsElRfc, ElRFCdeActiv, LaSerieAsignada, FechaMInimTemp, objLicenciaRegistrada, objLicenciaDestino As String, IDdeEsteEquipo As String, ElIDdeEsteEquipoAenviar As String
    ''' <summary>
    ''' DiasQueFaltan holds the days left until expiry. It is computed in ValidateKey and quoted
    ''' again by StartEmail in the mail text.
    ''' </summary>
    Public Shared CaracteresDeActiv As Integer, DiasQueFaltan As Long

    ''' <summary>
    ''' Filled by DeterminaVersOffice. intEVersion is an ordinal from 1 upward, not Excel's own
    ''' major version number.
    ''' </summary>
    Public Shared strEVersion As String, intEVersion As Integer

    ''' <summary>
    ''' Mail address and web pages opened through the shell by StartEmail and the OpenWebsite
    ''' helpers.
    ''' </summary>
    Const mc_strSupportEmail As String = "solicitosoporte@velvavo.mx"
    Const mc_strWebPrin As String = "https://www.velvavo.mx/"
    Const mc_strWebFisc As String = "https://www.velvavo.mx/descargar-as-fiscalc-xl.html"
    Const mc_strWebCalc As String = "https://www.velvavo.mx/as-fiscalc-xl-para-excel.php"
    ''' <summary>
    ''' Drag state for MoveForm. isMouseDown is 1 between MouseDown and MouseUp, and MyX/MyY hold
    ''' the press point in client coordinates.
    ''' </summary>
    Dim isMouseDown, MyX, MyY As Integer

    Private Sub lblEnviarCorreo_Click(sender As Object, e As EventArgs) Handles lblEnviarCorreo.Click
        ' Clicking the mail label prepares the support request text and opens the default mail
        ' client.
        StartEmail()
    End Sub
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        ' PictureBox1 opens the downloads page, not the main page.
        OpenWebsiteF()
    End Sub
    Private Sub OpenWebsiteP()
        ' Launch failures, such as no registered browser, are swallowed so the form stays open.
        Try
            System.Diagnostics.Process.Start(mc_strWebPrin)
        Catch ex As Exception
            ' Do nothing 
        End Try
    End Sub
    Private Sub PictureBox4_Click(sender As Object, e As EventArgs)
        OpenWebsiteP()
    End Sub

    Private Sub OpenWebsiteF()
        Try
            System.Diagnostics.Process.Start(mc_strWebFisc)
        Catch ex As Exception
            ' Do nothing
        End Try
    End Sub
    Private Sub PictureBox3_Click(sender As Object, e As EventArgs) Handles PictureBox3.Click
        OpenWebsiteC()
    End Sub

    Private Sub OpenWebsiteC()
        Try
            System.Diagnostics.Process.Start(mc_strWebCalc)
        Catch ex As Exception
            ' Do nothing
        End Try
    End Sub


    Private Sub lblEnviarCorreo_CursorChanged(sender As Object, e As EventArgs) Handles lblEnviarCorreo.CursorChanged
        ' A new balloon ToolTip is created each time the label's Cursor property changes. The help
        ' text is therefore attached only after the first such change, and it shows after a 1 s
        ' hover for up to 30 s.
        Dim toolTip1 As New ToolTip()
        With toolTip1
            .IsBalloon = True
            .ToolTipIcon = ToolTipIcon.Info
            .ToolTipTitle = "AS-FisCalc XL: ENVIAR CONSULTA A BELRALIO"
            .AutoPopDelay = 30000
            .InitialDelay = 1000
        End With
        Dim myString As String = "De UN clic en esta Imagen; SI desea solicitar su Licencia AUTORIZADA de" & vbCrLf & """AS-FisCalc XL"", se le enviará un ENLACE para descargar e instalar la" & vbCrLf & "Licencia que, va a ACTUALIZAR su Servicio TEMPORAL de HASTA 90 días," & vbCrLf & vbCrLf & "Si tiene configurado su Programa cliente de Correo electrónico, verá" & vbCrLf & "que se abrirá, para iniciar un mensaje y solicitar una respuesta al objeto ó" & vbCrLf & "asunto planteado, si NO se abre, por favor... Solicite más información al" & vbCrLf & "Tel. 5550100200 o un Mensaje a: solicitosoporte@velvavo.mx"
        ' Set up the ToolTip text
        toolTip1.SetToolTip(lblEnviarCorreo, myString)
    End Sub
    Private Sub PictureBox3_CursorChanged(sender As Object, e As EventArgs) Handles PictureBox3.CursorChanged
        ' Same pattern as the mail label's tooltip, here attached to PictureBox3.
        Dim toolTip1 As New ToolTip()
        With toolTip1
            .IsBalloon = True
            .ToolTipIcon = ToolTipIcon.Info
            .ToolTipTitle = "AS-FisCalc XL: INFORMACION DEL PROGRAMA"
            .AutoPopDelay = 30000
            .InitialDelay = 1000
        End With
        Dim myString As String = "Si desea SABER más información de éste Programa" & vbCrLf & "de UN clic aquí para visitar nuestro Portal WEB y le" & vbCrLf & "mostremos; las diferentes características y/ó los -" & vbCrLf & "VIDEOS de uso y capacitación a su servicio" & vbCrLf & vbCrLf & "Los videos también pueden ser vistos en diferentes" & vbCrLf & "dispositivos y formatos en YouTube... Y también se" & vbCrLf & "encuentra en nuestro Portal, el acceso a ellos."
        ' Set up the ToolTip text
        toolTip1.SetToolTip(Me.PictureBox3, myString)
    End Sub
    Private Sub PictureBox1_CursorChanged(sender As Object, e As EventArgs) Handles PictureBox1.CursorChanged
        ' Same pattern, attached to PictureBox1, which opens the downloads page.
        Dim toolTip1 As New ToolTip()
        With toolTip1
            .IsBalloon = True
            .ToolTipIcon = ToolTipIcon.Info
            .ToolTipTitle = "Conozca la Página: VelvaVo"
            .AutoPopDelay = 30000
            .InitialDelay = 1000
        End With
        Dim myString As String = "Si desea BUSCAR la actualización más RECIENTE" & vbCrLf & "de AS-FisCalc XL, de UN clic aquí para visitar la" & vbCrLf & "Página Principal de DESCARGAS del Portal WEB y le" & vbCrLf & "mostremos; las diferentes alternativas de DESCARGA" & vbCrLf & "de nuestras Herramientas especializadas de Calculo" & vbCrLf & "Fiscal y sus características especificas y/ó los VIDEOS" & vbCrLf & "de uso y de capacitación a su servicio" & vbCrLf & vbCrLf & "Los videos también pueden ser vistos en" & vbCrLf & "dispositivos y formatos en YouTube... Y el acceso a" & vbCrLf & "ellos que, también, se encuentra en nuestro Portal."
        ' Set up the ToolTip text
        toolTip1.SetToolTip(Me.PictureBox1, myString)
    End Sub
    ''' <summary>
    ''' Recomputes this machine's equipment code from the contractor RFC with hyphens removed. It
    ''' depends on Rfc being set first (ValidateKey does that just before calling it), and it
    ''' overwrites RfcTemp as a side effect.
    ''' </summary>
    Public Sub DamEsteIDEquipo()

        RfcTemp = Replace(Rfc, "-", "")
        LaSerieAsignada = DamElIDEquipo(RfcTemp, 5)
        IDdeEsteEquipo = LaSerieAsignada

    End Sub
    ''' <summary>
    ''' The following Friend properties are fixed registry key paths, value names and VB-setting
    ''' section names. The encoded ones are passed as stored, never decoded here.
    ''' </summary>
    Friend Shared ReadOnly Property CarpetaLicencia As String
        Get
            Return "6n9bvxXxsMVakPYsTbdOCDEJ2whd2uj6T0yBbIKOE"
        End Get
    End Property

    Friend Shared ReadOnly Property SeccionDeLicencia As String
        Get
            Return "iHbcEPewYEsRiStTMgA6xA"
        End Get
    End Property
    ''' <summary>
    ''' CarpetaBaseLic followed by SeccionDeLicInstal forms the registry path used for most licence
    ''' values. The leading backslash in the second part supplies the separator.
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
    Friend Shared ReadOnly Property SerieVerificada As String
        Get
            Return "0mHURErKm4y3U3k2k6Q"
        End Get
    End Property
    Friend Shared ReadOnly Property SerieVerifMinima As String
        Get
            Return "AQnz5a83f64AdtCPGaFOf8YSUaOGRQeZehGqlLVYKY"
        End Get
    End Property
    Friend Shared ReadOnly Property SerieDestinoVerificado As String
        Get
            Return "uESvJyCnuXrmWzrxDjZjGQ"
        End Get
    End Property
    Friend Shared ReadOnly Property CarpetaLicAsignada As String
        Get
            Return "xzabzA8nbulwR2uspviUJYy5Npr3Fpwm6i54M7pX5M"
        End Get
    End Property
    Friend Shared ReadOnly Property CarpetaUsuarioLic As String
        Get
            Return "BDXDr6Y2cCSnF6QGYZHcc1KO7hjbVPsgGt93hxQHw"
        End Get
    End Property
    Friend Shared ReadOnly Property SeccionDeInstalacLic As String
        Get
            Return "XSAKo8vYPphNlWhCFSNP105RH1CcHIg0XdWYnxavrMc"
        End Get
    End Property
    Friend Shared ReadOnly Property SeccionDeFactLic As String
        Get
            Return "TzdHTjPUP8FpnGJGMR5nEG2YQQVOKMbF3dvyNrNzBJo"
        End Get
    End Property
    Friend Shared ReadOnly Property SerieAsignada As String
        Get
            Return "HN54k0B0nQrhhjc3xj1ig"
        End Get
    End Property
    Friend Shared ReadOnly Property RfcAsignado As String
        Get
            Return "unJ8cgLAZq6AnCkf0oM5"
        End Get
    End Property

    ''' <summary>
    ''' CarpetaBase, CarpetaRegistroEsp and SeccionDelRegLicEsp are joined in that order into the
    ''' path where the installation date, expiry date and contractor text are written for display.
    ''' </summary>
    Friend Shared ReadOnly Property CarpetaBase As String
        Get
            Return "Software\AS-FisCalcXL"
        End Get
    End Property
    Friend Shared ReadOnly Property CarpetaRegistroEsp As String
        Get
            Return "\TELRARAConfigDelRegistro"
        End Get
    End Property
    Friend Shared ReadOnly Property SeccionDelRegLicEsp As String
        Get
            Return "\AppDaldeVanLic"
        End Get
    End Property

    ''' <summary>
    ''' Reads the installed activation key, stored under the CarpetaLicAsignada value name, decrypts
    ''' it with TipoNacTlac and trims it. ValidateKey depends on its exact length and character
    ''' positions.
    ''' </summary>
    Friend Shared Function DameLlaveActiv() As String

        Dim LlaveDeActivEncript As String = String.Empty, ResultadoDamellaveActivacion As String = String.Empty

        ' Overwrites the shared LaRutaDameRegistro, so callers must reset the path if they need a
        ' different one afterwards.
        LaRutaDameRegistro = CarpetaBaseLic + SeccionDeLicInstal
        If Not String.IsNullOrEmpty(LaRutaDameRegistro) Then
            LlaveDeActivEncript = DameRegedTELRARA(LaRutaDameRegistro, CarpetaLicAsignada)
            ResultadoDamellaveActivacion = Trim(DesencriptaTELRARA(frmCargaDaldeVan.TipoNacTlac, LlaveDeActivEncript))
        Else
            ResultadoDamellaveActivacion = ""
        End If
        Return ResultadoDamellaveActivacion

    End Function
    ''' <summary>
    ''' Same read-decrypt-trim pattern for the SerieDestinoVerificado value. ValidateKey converts
    ''' the result with CInt and uses it as the licence length in days.
    ''' </summary>
    Friend Shared Function DameLlaveFinal() As String

        Dim LlaveActivFinalEncript As String = String.Empty, ResultadoDamellaveFinal As String = String.Empty

        LaRutaDameRegistro = CarpetaBaseLic + SeccionDeLicInstal
        If Not String.IsNullOrEmpty(LaRutaDameRegistro) Then
            LlaveActivFinalEncript = DameRegedTELRARA(LaRutaDameRegistro, SerieDestinoVerificado)
            ResultadoDamellaveFinal = Trim(DesencriptaTELRARA(frmCargaDaldeVan.TipoNacTlac, LlaveActivFinalEncript))
        Else
            ResultadoDamellaveFinal = ""
        End If
        Return ResultadoDamellaveFinal

    End Function
    ''' <summary>
    ''' Same pattern for the SerieVerificada value. ValidateKey branches on the exact decrypted text
    ''' returned here.
    ''' </summary>
    Friend Shared Function DameLaVerificacion() As String

        Dim VerificaActivEncript As String = String.Empty, ResultadoVerificacion As String = String.Empty


        LaRutaDameRegistro = CarpetaBaseLic + SeccionDeLicInstal
        If Not String.IsNullOrEmpty(LaRutaDameRegistro) Then
            VerificaActivEncript = DameRegedTELRARA(LaRutaDameRegistro, SerieVerificada)
            ResultadoVerificacion = Trim(DesencriptaTELRARA(frmCargaDaldeVan.TipoNacTlac, VerificaActivEncript))
        Else
            ResultadoVerificacion = ""
        End If
        Return ResultadoVerificacion

    End Function

    ''' <summary>
    ''' Central licence check, called from Me_Load. Its outcomes are a filled status display, or a
    ''' fixed marker written to SerieVerificada followed by RegresaAtributos, InstalAtributos and
    ''' Close. Close only requests the form to close; it does not leave this method, so the later
    ''' checks still run after it.
    ''' </summary>
    Private Sub ValidateKey()
        Dim strLlaveInstalada, EstatusFaltanTemp, ElPrimerRegAntes, LicenciaAsignada, EstatusContratante As String
        Dim FechaSuscVigente, SumFechaLocal As Date
        Dim ElPrimerRegToShow As String
        Dim EstatusBase As String = ""
        LaRutaDameRegistro = CarpetaBaseLic + SeccionDeLicInstal
        LaRutaEscribeRegistro = CarpetaBaseLic + SeccionDeLicInstal
        objVerifLicenciaDestino = DameLaVerificacion()
        Dim ElPrimerRegLeido, ElPrimerRegToSaveTemp, FechaSuscrMasDias As String
        Dim ValLlaveInstalada As Integer
        Dim EstatusContratTemp As String
        Dim LargoLlaveInstalada As Integer
        Dim EstatusActivacion, ElPrimerRegDespuesTemp, KeyTempToTexT As String
        Dim FechaSuscrMasDiasTemp As Date
        ' Only the exact decrypted text "041712" runs the full check. "000000" only shows a
        ' message and closes, and any other value also writes the marker.
        If objVerifLicenciaDestino = "041712" Then
            objLicenciaRegistrada = DameLlaveActiv()
            Dim FechaSuscrVigente As String, FechActivTemp As Date = Date.Now
            EstatusContratante = "" : LicenciaAsignada = "" : EstatusContratTemp = "" : ElRFCdeActiv = "" : ElPrimerRegAntes = "" : FechaMInimTemp = "" : ElPrimerRegDespuesTemp = ""
            strLlaveInstalada = objLicenciaRegistrada
            ' The key length decides below whether its fields are parsed. Only a 62-character key
            ' is cut into fields.
            LargoLlaveInstalada = strLlaveInstalada.Length

            objLicenciaDestino = DameLlaveFinal()
            ' The licence length in days. CInt throws on empty or non-numeric text, and this line
            ' is outside the Try further down.
            ValLlaveInstalada = CInt(objLicenciaDestino)
            ' Characters 9–18 of the key hold a date as text, which is later converted with CDate.
            FechaMInimTemp = Trim(Mid(strLlaveInstalada, 9, 10))
            EsElIDRealDeLaPC = DameRegedTELRARA(LaRutaDameRegistro, SerieAsignada)
            IDRealDeLaPC = DesencriptaTELRARA(TipoNacTlac, EsElIDRealDeLaPC)

            ElRfcAsignado = DameRegedTELRARA(LaRutaDameRegistro, RfcAsignado)
            RfcIngresado = DesencriptaTELRARA(TipoNacTlac, ElRfcAsignado)
            ' Only lengths of 60 to 732 days run the date calculation. Otherwise DiasQueFaltan
            ' keeps its previous value and FechaSuscrMasDiasTemp stays at Date.MinValue.
            If ValLlaveInstalada >= 60 And ValLlaveInstalada <= 732 Then
                LaRutaDameRegistro = CarpetaBaseLic + SeccionDeLicInstal
                LaRutaEscribeRegistro = CarpetaBaseLic + SeccionDeLicInstal
                Dim FechaVencRegistrada As Date
                ' On the first run, the key's date is stored encrypted under SerieVerifMinima.
                ' Later runs compare against that stored copy rather than against the key alone.
                If DameRegedTELRARA(LaRutaDameRegistro, SerieVerifMinima) = "" Then
                    ElPrimerRegAntes = EncriptaTELRARA(2, FechaMInimTemp)
                    EscribeRegedTELRARA(LaRutaEscribeRegistro, SerieVerifMinima, ElPrimerRegAntes)
                Else
                    ElPrimerRegDespuesTemp = DameRegedTELRARA(LaRutaDameRegistro, SerieVerifMinima)
                    ElPrimerRegAntes = EncriptaTELRARA(2, FechaMInimTemp)
                    ' When the stored and current encrypted dates differ, both paths below end
                    ' with FechaMInimTemp equal to the stored date. The stored date therefore wins
                    ' even if a newer key carries a later one.
                    If (ElPrimerRegDespuesTemp <> ElPrimerRegAntes) Then
                        FechaVencRegistrada = CDate(DesencriptaTELRARA(2, ElPrimerRegDespuesTemp))
                        SumFechaLocal = CDate(FechaMInimTemp)
                        If SumFechaLocal > FechaVencRegistrada Then
                            ElPrimerRegAntes = ElPrimerRegDespuesTemp
                            ' Writes back the value that was just read, so the stored date itself
                            ' does not change here.
                            EscribeRegedTELRARA(LaRutaEscribeRegistro, SerieVerifMinima, ElPrimerRegAntes)
                            FechaMInimTemp = CStr(SumFechaLocal)
                        ElseIf SumFechaLocal <= FechaVencRegistrada Then
                            FechaMInimTemp = CStr(FechaVencRegistrada)
                        End If
                    End If
                End If
                ElPrimerRegDespuesTemp = DameRegedTELRARA(LaRutaDameRegistro, SerieVerifMinima)
                FechaVencRegistrada = CDate(DesencriptaTELRARA(2, ElPrimerRegDespuesTemp))
                SumFechaLocal = CDate(FechaMInimTemp)
                ' Expiry is the stored date plus the licence length. Example: stored 100 days ago
                ' with a value of 365 gives DiasQueFaltan = 265.
                FechaSuscrMasDiasTemp = FechaVencRegistrada.AddDays(ValLlaveInstalada)
                DiasQueFaltan = DateDiff(DateInterval.Day, FechActivTemp, FechaSuscrMasDiasTemp)
                ' Formatting with "000" and converting back keeps the same number. For example, 7
                ' becomes "007" and then 7 again, and -5 becomes "-005" and then -5.
                DiasQueFaltan = CLng(Format(DiasQueFaltan, "000"))


                If SumFechaLocal > FechaVencRegistrada Then
                    FechaMInimTemp = CStr(FechaVencRegistrada)
                End If
            End If
            FechaSuscVigente = CDate(FechaMInimTemp)
            LaRutaDameRegistro = CarpetaBaseLic + SeccionDeLicInstal
            LaRutaEscribeRegistro = CarpetaBaseLic + SeccionDeLicInstal
            ' Fixed layout of a 62-character key: chars 1–8 are the licence code, 9–18 the date,
            ' 19–33 the RFC, 34–48 the equipment code, and the last 14 (49–62) the status word.
            ' For keys of any other length these fields stay empty.
            If LargoLlaveInstalada = 62 Then
                LicenciaAsignada = Mid(strLlaveInstalada, 1, 8)
                ElRFCdeActiv = Trim(Mid(strLlaveInstalada, 19, 15))
                EstatusContratante = Strings.Right(strLlaveInstalada, 14)
                EstatusContratTemp = Trim(Mid(strLlaveInstalada, 34, 15))
                strLlaveInstalada = ""

                '--Fecha Suscripcion hasta valida
                KeyTempToTexT = EncriptaTELRARA(2, CStr(FechaSuscrMasDiasTemp))
                '--Fecha Vencimiento Para Resitrar
                FechaSuscrVigente = CStr(FechaSuscrMasDiasTemp)
                LaRutaDameRegistro = CarpetaBase + CarpetaRegistroEsp + SeccionDelRegLicEsp
                LaRutaEscribeRegistro = CarpetaBase + CarpetaRegistroEsp + SeccionDelRegLicEsp
                ' Writes are skipped when the stored text already matches, so unchanged values are
                ' not rewritten.
                If DameRegedTELRARA(LaRutaDameRegistro, "FechaInstalacion") <> FechaMInimTemp Then
                    EscribeRegedTELRARA(LaRutaEscribeRegistro, "FechaInstalacion", FechaMInimTemp)
                End If
                If DameRegedTELRARA(LaRutaDameRegistro, "FechaVencimiento") <> FechaSuscrVigente Then
                    EscribeRegedTELRARA(LaRutaEscribeRegistro, "FechaVencimiento", FechaSuscrVigente)
                End If
                LaRutaDameRegistro = CarpetaBaseLic + SeccionDeLicInstal
                LaRutaEscribeRegistro = CarpetaBaseLic + SeccionDeLicInstal
                ' Stores the encrypted expiry date under a fixed value name in the licence path.
                If DameRegedTELRARA(LaRutaDameRegistro, "6ZPqQoxy3Z7kadefuLqbkw") <> KeyTempToTexT Then
                    EscribeRegedTELRARA(LaRutaEscribeRegistro, "6ZPqQoxy3Z7kadefuLqbkw", KeyTempToTexT)
                End If
                ' Up to 90 days is treated as a demonstration licence. Example: 10 days left shows
                ' the red warning, 0 or fewer expires it.
                If ValLlaveInstalada <= 90 Then
                    EstatusBase = "USO DEMOSTRATIVO DE AMIGOS DE:" & vbCrLf & """VelvaVo"" - Quedan: " & DiasQueFaltan & " Días"
                    Label2.Text = "DISFRUTA EL TIEMPO POR VENCER de tu Aplicación: AS-FisCalc XL"
                    lblEnviarCorreo.Text = "Aquí: solicitosoporte@velvavo.mx"
                    ' Warnings cover 1 to 15 days left. At 16 or more only the status text is set.
                    If DiasQueFaltan >= 1 And DiasQueFaltan <= 15 Then
                        MsgBox("El Programa cuenta con: - " & DiasQueFaltan & " - Días por Vencer" & vbCrLf & "si lo consideras de Utilidad, necesitas INICIAR" & vbCrLf & "tu Suscripción Anual, con VelvaVo." & vbCrLf & vbCrLf & "En caso contrario, dejara de funcionar al Día" & vbCrLf & "siguiente del último Día de Vigencia." & vbCrLf & vbCrLf & "Tu Amigo: VelvaVo.", vbCritical + vbOKOnly, "AS-FisCalc XL")
                        Label2.Text = "PRONTO SE VENCERA tu Aplicación: AS-FisCalc XL"
                        lblEnviarCorreo.Text = "¡AQUÍ! en: solicitosoporte@velvavo.mx"
                        lblEstatusDelActivacion.ForeColor = Color.Red
                        lblEstatusDelActivacion.Font = New Font(lblEstatusDelActivacion.Font, FontStyle.Bold)
                        Label6.ForeColor = Color.Red
                        Label6.Font = New Font(Label6.Font, FontStyle.Bold)
                    ElseIf DiasQueFaltan <= 0 Then
                        MsgBox("El Programa YA ESTA VENCIDO y NO es funcional al" & vbCrLf & "igual que la PRUEBA de nuestras Aplicaciones." & vbCrLf & vbCrLf & "Gracias por tu Colaboración, en este Año que me" & vbCrLf & "contaste como Tu Amigo: VelvaVo.", vbCritical + vbOKOnly, "AS-FisCalc XL")
                        LaRutaEscribeRegistro = CarpetaBaseLic + SeccionDeLicInstal
                        ' Writes the fixed encrypted marker to SerieVerificada. On the next start
                        ' DameLaVerificacion no longer returns the accepted value, so the full
                        ' check is skipped.
                        EscribeRegedTELRARA(LaRutaEscribeRegistro, SerieVerificada, "ZXalaaeFCmkBQ6uwmAPnxA==")
                        RegresaAtributos()
                        InstalAtributos()
                        Close()
                    End If
                ElseIf ValLlaveInstalada >= 91 And ValLlaveInstalada <= 732 Then
                    EstatusBase = "USO EXCLUSIVO - SUSCRIPTORES DE:" & vbCrLf & """AS-FisCalc XL"" - Quedan: " & DiasQueFaltan & " Días"
                    Label2.Text = "GRACIAS POR COLABORAR Y MANTENER ESTE PROGRAMA"
                    lblEnviarCorreo.Text = "¿DUDAS?: solicitosoporte@velvavo.mx"
                    If DiasQueFaltan >= 15 And DiasQueFaltan <= 31 Then
                        MsgBox("El Programa cuenta con: - " & DiasQueFaltan & " - Días por Vencer" & vbCrLf & "si lo consideras de Utilidad, necesitas RENOVAR" & vbCrLf & "tu Suscripción Anual, con VelvaVo." & vbCrLf & vbCrLf & "En caso contrario, dejara de funcionar al Día" & vbCrLf & "siguiente del último Día de Vigencia." & vbCrLf & vbCrLf & "Tu Amigo: VelvaVo.", vbCritical + vbOKOnly, "AS-FisCalc XL")
                        Label2.Text = "PRONTO SE VENCERA tu Aplicación: AS-FisCalc XL"
                        lblEnviarCorreo.Text = "¡AQUÍ! en: solicitosoporte@velvavo.mx"
                        lblEstatusDelActivacion.ForeColor = Color.OrangeRed
                        lblEstatusDelActivacion.Font = New Font(lblEstatusDelActivacion.Font, FontStyle.Bold)
                        Label6.ForeColor = Color.YellowGreen
                        Label6.Font = New Font(Label6.Font, FontStyle.Bold)
                    ElseIf DiasQueFaltan >= 1 And DiasQueFaltan <= 14 Then
                        MsgBox("El Programa cuenta con: - " & DiasQueFaltan & " - Días por Vencer" & vbCrLf & "si lo consideras de Utilidad, necesitas RENOVAR" & vbCrLf & "tu Suscripción Anual, con VelvaVo." & vbCrLf & vbCrLf & "En caso contrario, dejara de funcionar al Día" & vbCrLf & "siguiente del último Día de Vigencia." & vbCrLf & vbCrLf & "Tu Amigo: VelvaVo.", vbCritical + vbOKOnly, "AS-FisCalc XL")
                        Label2.Text = "tu Aplicación: AS-FisCalc XL, está a pundo de VENCERSE"
                        lblEnviarCorreo.Text = "¡AQUÍ! en: solicitosoporte@velvavo.mx"
                        lblEstatusDelActivacion.ForeColor = Color.Red
                        lblEstatusDelActivacion.Font = New Font(lblEstatusDelActivacion.Font, FontStyle.Bold)
                        Label6.ForeColor = Color.Red
                        Label6.Font = New Font(Label6.Font, FontStyle.Bold)
                    ElseIf DiasQueFaltan <= 0 Then
                        MsgBox("El Programa YA ESTA VENCIDO y NO es funcional al" & vbCrLf & "igual que tu SUSCRIPCIÓN a nuestras Aplicaciones." & vbCrLf & vbCrLf & "Gracias por tu Colaboración, en este Año que me" & vbCrLf & "contaste como Tu Amigo: VelvaVo.", vbCritical + vbOKOnly, "AS-FisCalc XL")
                        LaRutaEscribeRegistro = CarpetaBaseLic + SeccionDeLicInstal
                        EscribeRegedTELRARA(LaRutaEscribeRegistro, SerieVerificada, "ZXalaaeFCmkBQ6uwmAPnxA==")
                        RegresaAtributos()
                        InstalAtributos()
                        Close()
                    End If
                End If
                lblEstatusDelActivacion.Text = EstatusBase
            End If
            ' Keeps characters 11–15 of the equipment code. Example: a 20-character code gives its
            ' 5 characters at positions 11 through 15.
            IDdelEquipo = Mid(IDdelEquipo, 11, 5)
            ElRFCdeActiv = Replace(ElRFCdeActiv, "-", "")
            If IDdelEquipo = "1RXX0" Then
                IDdelEquipo = DamElIDEquipo(ElRFCdeActiv, 5)
            End If
            If IDdelEquipo = "" Then IDdelEquipo = DamElIDEquipo(ElRFCdeActiv, 5)
            ' GetSetting reads the per-user Visual Basic program settings and returns "" when the
            ' entry is missing. DesencriptaTELRARA then receives an empty string.
            EsElContratante = GetSetting(CarpetaUsuarioLic, SeccionDeFactLic, "2H4GQS7vgmGsYIwQk910A", "")
            Contratante = DesencriptaTELRARA(2, EsElContratante)
            EsElRfc = GetSetting(CarpetaUsuarioLic, SeccionDeFactLic, "WPwgaxWU2KP46QdsiSaW2g", "")
            Rfc = DesencriptaTELRARA(2, EsElRfc)
            RfcTemp = Replace(Rfc, "-", "")
            ' The RFC inside the key, with hyphens removed, must equal the decrypted user-setting
            ' RFC with hyphens removed. Otherwise the marker is written and the form closes.
            If ElRFCdeActiv <> RfcTemp Then
                MsgBox("El Programa debe ser desinstalado en el Panel" & vbCrLf & "de Control; ya que,  la Llave de Activación fue" & vbCrLf & "modificada (RFC) o se ha vencido y TODOS los" & vbCrLf & "componentes de AS-FisCalc XL, mostraran los" & vbCrLf & "letreros que le indicaran Errores de Instalación" & vbCrLf & "por CADA llamado al Cálculo de CADA UNA de -" & vbCrLf & "las Funciones TELRARA (En especial Excel).", vbCritical + vbOKOnly, "AS-FisCalc XL")
                LaRutaEscribeRegistro = CarpetaBaseLic + SeccionDeLicInstal
                EscribeRegedTELRARA(LaRutaEscribeRegistro, SerieVerificada, "ZXalaaeFCmkBQ6uwmAPnxA==")
                RegresaAtributos()
                InstalAtributos()
                Close()
            End If
            ' The registry display text is built from the RFC read from the licence path, not from
            ' the RFC inside the key.
            ElPrimerRegToShow = RfcIngresado + " - " + Contratante
            LaRutaDameRegistro = CarpetaBase + CarpetaRegistroEsp + SeccionDelRegLicEsp
            LaRutaEscribeRegistro = CarpetaBase + CarpetaRegistroEsp + SeccionDelRegLicEsp
            If DameRegedTELRARA(LaRutaDameRegistro, "ElContratante") <> ElPrimerRegToShow Then
                EscribeRegedTELRARA(LaRutaEscribeRegistro, "ElContratante", ElPrimerRegToShow)
            End If
            ElPrimerRegLeido = GetSetting(CarpetaUsuarioLic, SeccionDeFactLic, "xB5x866oBxiDE75OjtVxaw", "")
            EstatusFaltanTemp = DesencriptaTELRARA(2, ElPrimerRegLeido)
            ElPrimerRegToSaveTemp = GetSetting(CarpetaLicencia, SeccionDeLicencia, "tNP9Sh2ZhKhP0r5ScRF8w", "")
            FechaSuscrMasDias = DesencriptaTELRARA(2, ElPrimerRegToSaveTemp)

            ' The key's first 8 characters must equal the decrypted value kept under
            ' CarpetaLicencia. For a key that is not 62 characters, LicenciaAsignada is "", so
            ' that setting would also have to be empty.
            If LicenciaAsignada <> FechaSuscrMasDias Then
                MsgBox("El Programa NO fue instalado correctamente con" & vbCrLf & "SU propio instalador; por lo cual, no puede iniciar" & vbCrLf & "y debe ser reinstalado como Administrador, para" & vbCrLf & "evitar la desactivación automática de las Librerías" & vbCrLf & "(DLLs) que le dan operatividad al Programa.", vbCritical + vbOKOnly, "AS-FisCalc XL")
                LaRutaEscribeRegistro = CarpetaBaseLic + SeccionDeLicInstal
                EscribeRegedTELRARA(LaRutaEscribeRegistro, SerieVerificada, "ZXalaaeFCmkBQ6uwmAPnxA==")
                RegresaAtributos()
                InstalAtributos()
                Close()
            End If
            ' Turns the key's 14-character status word into the spaced display form. Any other
            ' word is shown as stored.
            If EstatusContratante = "CONVENCIMIENTO" Then
                EstatusActivacion = "CON VENCIMIENTO"
            ElseIf EstatusContratante = "SINVENCIMIENTO" Then
                EstatusActivacion = "SIN VENCIMIENTO"
            Else
                EstatusActivacion = EstatusContratante
            End If

            ' Must run after Rfc is set at the GetSetting read above, since DamEsteIDEquipo
            ' derives the code from Rfc.
            DamEsteIDEquipo()
            If IDdeEsteEquipo = "" Then
                MsgBox("El Programa NO ha detectado el verdadero código" & vbCrLf & "de SU Equipo de Computo; por lo cual, puede ser -" & vbCrLf & "iniciado, esto puede deberse a que AS-FisCalc XL, aún" & vbCrLf & "no ha sido activado con los datos y Componentes" & vbCrLf & "de su Equipo o está ocupada en este momento." & vbCrLf & vbCrLf & "Puede seguir trabajando sin problemas; pero debe" & vbCrLf & "tomar en consideración, que el Código de Equipo -" & vbCrLf & "se mostrara en cualquier momento, por lo cual es" & vbCrLf & "necesario que lo envíe a nuestro Departamento de" & vbCrLf & "Servicio o de Asesores en VelvaVo", vbInformation + vbOKOnly, "AS-FisCalc XL")
                lblDelRFC.Text = "El Código TEMPORAL de ESTE Equipo es: " + EstatusContratTemp
            ElseIf EstatusContratTemp <> IDdeEsteEquipo Then
                IDdelEquipo = DamElIDEquipo(RfcIngresado, 5)
                If EstatusContratTemp <> IDdelEquipo Then
                    If EstatusContratTemp = "VELVAVO31" And ValLlaveInstalada <= 92 Then
                        lblDelRFC.Text = "El Código de Maquina de ESTE Equipo es: " + IDdelEquipo
                    End If
                End If
            ElseIf EstatusContratTemp = IDdeEsteEquipo Then
                lblDelRFC.Text = "El Código de Maquina de ESTE Equipo es: " + IDdeEsteEquipo
            End If
            ' Text copied into the support mail by StartEmail. It uses the decrypted machine ID
            ' stored in the licence path.
            ElIDdeEsteEquipoAenviar = "El Código de Maquina de ESTE Equipo es: " + IDRealDeLaPC

            Try
                ' All three must hold: licence code, RFC and status word each match their stored
                ' counterparts. Any mismatch disables saving, writes the marker and closes.
                If FechaSuscrMasDias = LicenciaAsignada And ElRFCdeActiv = RfcTemp And EstatusContratante = EstatusFaltanTemp Then
                    If txtLicenseKey.Text = "" Then
                        LaRutaDameRegistro = CarpetaBaseLic + SeccionDeLicInstal
                        ' The key box shows the stored, still encrypted key, and only when it is
                        ' empty.
                        txtLicenseKey.Text = DameRegedTELRARA(LaRutaDameRegistro, CarpetaLicAsignada)
                    End If

                    PictureBox1.Enabled = True
                    btnSave.Enabled = True


                    lblRegStatus.ForeColor = Color.Blue
                    lblExpires.Text = "Activación existente:  " & EstatusActivacion
                    lblExpires.ForeColor = Color.Black
                    lblRegStatus.Text = "Licencia: " + FechaSuscrMasDias
                    lblDelRFC.Visible = True
                    lblDelRFC.ForeColor = Color.Black
                    lblDelRFC.Text = "R.F.C. de Contratante: " & RfcIngresado
                    lblEnviarCorreo.Enabled = True
                    lblEnviarCorreo.Visible = True

                    lblAvisoRojo.Visible = False
                    lblContratante.ForeColor = Color.Green
                    lblContratante.Visible = True
                    lblContratante.Text = "FECHA DE AUTORIZACIÓN: " & CStr(FechaSuscVigente)

                    Label2.Visible = True
                    Label6.Text = Contratante
                    Label6.Visible = True
                    txtLicenseKey.Visible = False
                Else
                    btnSave.Enabled = False


                    PictureBox1.Enabled = True
                    Label2.Visible = True
                    Label6.Visible = True
                    lblRegStatus.ForeColor = Color.Red
                    lblRegStatus.Text = "Registro  inexistente,  la  Llave  NO  es  Válida"
                    lblExpires.ForeColor = Color.Red

                    lblExpires.Text = "ó este Programa YA HA CADUCADO."
                    lblAvisoRojo.ForeColor = Color.Red
                    lblAvisoRojo.Visible = True
                    lblDelRFC.Visible = False
                    lblContratante.Visible = False
                    txtLicenseKey.Enabled = False
                    txtLicenseKey.Visible = False
                    lblAvisoRojo.Text = "Si cree que esto es un error; posiblmente LO ES, pero si el Programa YA está caducado, puede solicitar SU Licenciamiento."
                    LaRutaEscribeRegistro = CarpetaBaseLic + SeccionDeLicInstal
                    EscribeRegedTELRARA(LaRutaEscribeRegistro, SerieVerificada, "ZXalaaeFCmkBQ6uwmAPnxA==")
                    RegresaAtributos()
                    InstalAtributos()
                    MsgBox("El Programa debe ser desinstalado en el" & vbCrLf & "Panel de Control, ya que a partir de Hoy" & vbCrLf & "la Llave de Activación se ha cambiado ó" & vbCrLf & "vencido y TODOS los componentes de --" & vbCrLf & "AS-FisCalc XL, mostraran letreros que" & vbCrLf & "le indicaran Errores de Instalación por -" & vbCrLf & "CADA llamado al Cálculo de CADA UNA" & vbCrLf & "de las Funciones TELRARA (En especial Excel)", vbCritical + vbOKOnly, "AS-FisCalc XL")

                    Close()
                End If
            Catch ex As Exception
                ' Exceptions from the UI updates or registry calls in this block are shown to the
                ' user in full.
                MessageBox.Show(ex.ToString())
            End Try
        ElseIf objVerifLicenciaDestino = "000000" Then
            ' This state closes the form without writing the marker or calling the attribute
            ' routines.
            MsgBox("El Programa debe ser desinstalado en el" & vbCrLf & "Panel de Control, ya que a partir de Hoy" & vbCrLf & "la Llave de Activación se ha cambiado ó" & vbCrLf & "vencido y TODOS los componentes de --" & vbCrLf & "AS-FisCalc XL, mostraran letreros que" & vbCrLf & "le indicaran Errores de Instalación por -" & vbCrLf & "CADA llamado al Cálculo de CADA UNA" & vbCrLf & "de las Funciones TELRARA (En especial Excel)", vbCritical + vbOKOnly, "AS-FisCalc XL")
            Close()
        Else
            LaRutaEscribeRegistro = CarpetaBaseLic + SeccionDeLicInstal
            EscribeRegedTELRARA(LaRutaEscribeRegistro, SerieVerificada, "ZXalaaeFCmkBQ6uwmAPnxA==")
            RegresaAtributos()
            InstalAtributos()
            MsgBox("El Programa debe ser desinstalado en el" & vbCrLf & "Panel de Control, ya que a partir de Hoy" & vbCrLf & "la Llave de Activación se ha cambiado ó" & vbCrLf & "vencido y TODOS los componentes de --" & vbCrLf & "AS-FisCalc XL, mostraran letreros que" & vbCrLf & "le indicaran Errores de Instalación por -" & vbCrLf & "CADA llamado al Cálculo de CADA UNA" & vbCrLf & "de las Funciones TELRARA (En especial Excel)", vbCritical + vbOKOnly, "AS-FisCalc XL")
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Prepares the support request. The clipboard serves as scratch space: the status data is
    ''' placed there, read back into the message text, and the final message replaces it. The
    ''' message is then shown to the user and sent as the mailto body.
    ''' </summary>
    Private Sub StartEmail()
        Dim Subject, Body As StringBuilder
        Dim MiPortapapeles As String, MisDatosTemp, EstatusLicencia As String
        MiPortapapeles = ""
        Clipboard.Clear()
        MisDatosTemp = lblDelRFC.Text & " y que... " + ElIDdeEsteEquipoAenviar

        EstatusLicencia = lblEstatusDelActivacion.Text

        ' The first 30 characters match the demonstration status prefix set in ValidateKey, which
        ' selects the new-licence text. Every other status gets the renewal text.
        If Mid(EstatusLicencia, 1, 30) = "USO DEMOSTRATIVO DE AMIGOS DE:" Then
            Clipboard.SetDataObject(MisDatosTemp + ", Que aún NO ha sido Personalizado, porque necesito enviar mi Código de Equipo")
            ' Clipboard.GetText() here returns MisDatosTemp, which was placed on the clipboard
            ' just above.
            MiPortapapeles = "Necesito que me proporcionen la Licencia de AS-FisCalc, como SUSCRIPTOR(A) de AS-FisCalc XL; por medio del Servicio o Contratación ANUAL, que hice con el Numero de Suscripción PAGADA: (escribir el Numero) y también... Deseo en particular, saber lo siguiente: (ESCRIBA AQUÍ LA INFORMACIÓN QUE DESEE o que, sea el MOTIVO de su consulta y al final borre ESTE TEXTO y los paréntesis), para este efecto les informo el " & Clipboard.GetText() & ", estoy usando Microsoft Excel Versión 2016 o Superior, mi licencia actual es DEMOSTRATIVA en su Versión por licenciamiento de HASTA 90 días. En la cual, al día de HOY me quedan: " & DiasQueFaltan & " días. " & "Mis datos, para registro de mi Licencia autorizada."
        Else
            Clipboard.SetDataObject(MisDatosTemp)
            MiPortapapeles = "Necesito que me proporcionen la RENOVACIÓN de mi Licencia de AS-FisCalc, como SUSCRIPTOR(A) de AS-FisCalc XL; por medio del Servicio o Contratación ANUAL, que hice con el Numero de Suscripción PAGADA: (escribir el Numero) y también... Deseo en particular, saber lo siguiente: (ESCRIBA AQUÍ LA INFORMACIÓN QUE DESEE o que, sea el MOTIVO de su consulta y al final borre ESTE TEXTO y los paréntesis), para este efecto les informo mi " & Clipboard.GetText() & ", estoy usando Microsoft Excel Versión 2016 o Superior, mi licencia actual, también es por SUSCRIPCIÓN en su Versión ACTIVA. En la cual, al día de HOY me quedan: " & DiasQueFaltan & " días. " & "Los datos, para registro de mi Licencia autorizada por Renovación, ya se encuentra ACTUALIZADA."
        End If

        Clipboard.Clear()
        Clipboard.SetDataObject(MiPortapapeles)
        MessageBox.Show("Estos son los datos copiados a la memoria de su Equipo: " & Chr(34) & MiPortapapeles & Chr(34) & " Usted debe modificarlos en acuerdo a su propia conveniencia.", "PEGUE CON LAS TECLAS: Ctrl+V Y MODIFIQUE LOS DATOS PROCEDENTES")
        Subject = New StringBuilder()
        Body = New StringBuilder()


        Try
            Subject.Append("?subject=")
            Subject.Append("Solicito la INFORMACIÓN para el Licenciamiento de AS-FisCalc XL: ")
            Body.Append("&body=")

            ' The body is whatever is on the clipboard at this point, normally the message copied
            ' at Clipboard.SetDataObject(MiPortapapeles).
            Body.Append(Clipboard.GetText())
            ' The mail client opens with subject and body filled in. A failure to start the mailto
            ' handler is ignored; the text remains on the clipboard for pasting.
            System.Diagnostics.Process.Start("mailto:" + mc_strSupportEmail + Subject.ToString() + Body.ToString())
        Catch ex As Exception
            ' Do nothing
        End Try

    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub txtLicenseKey_TextChanged(sender As Object, e As EventArgs)
        ' Re-runs the whole licence check, including its registry writes and possible Close, each
        ' time the text changes.
        btnSave.Enabled = True
        ValidateKey()
    End Sub
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblVersion.Text = String.Format("Versión:  {0}", My.Application.Info.Version.ToString())
        ' Must run before the version test below, because it fills strEVersion and intEVersion.
        DeterminaVersOffice()
        lblVerionExcel.Text = "Activador de Funciones de AS-FisCalc XL en Microsoft Excel: " + frmCargaDaldeVan.strEVersion
        ' Ordinals 0 to 7 are rejected. 0 is the default when DeterminaVersOffice found no
        ' matching version string.
        If frmCargaDaldeVan.intEVersion >= 0 And frmCargaDaldeVan.intEVersion <= 7 Then
            MessageBox.Show("Su Versión de Microsoft Excel: " + frmCargaDaldeVan.strEVersion + ", no es compatible con este Programa")
        ElseIf frmCargaDaldeVan.intEVersion >= 8 Or frmCargaDaldeVan.intEVersion <= 12 Then
            ValidateKey()
        End If

    End Sub

    ''' <summary>
    ''' Starts a drag from the form background or either status label. The press point is stored so
    ''' MoveForm can compare later mouse positions.
    ''' </summary>
    Private Sub Me_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown, lblExpires.MouseDown, lblRegStatus.MouseDown

        isMouseDown = 1
        MyX = e.X
        MyY = e.Y
        Me.Cursor = Cursors.NoMove2D
    End Sub

    Private Sub Me_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove, lblExpires.MouseMove, lblRegStatus.MouseMove
        MoveForm(e)
    End Sub

    ''' <summary>
    ''' Moves the form by one pixel per axis per MouseMove event in the direction the pointer has
    ''' moved from the press point. The form therefore follows the pointer gradually, not exactly.
    ''' </summary>
    Private Sub MoveForm(e As MouseEventArgs)
        If isMouseDown = 1 Then
            If e.X > MyX Then
                Me.Left = Me.Left + 1
            End If

            If e.X < MyX Then
                Me.Left = Me.Left - 1
            End If

            If e.Y > MyY Then
                Me.Top = Me.Top + 1
            End If

            If e.Y < MyY Then
                Me.Top = Me.Top - 1
            End If
        End If
    End Sub

    Private Sub Me_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp, lblExpires.MouseUp, lblRegStatus.MouseUp
        ' Ends the drag, so later MouseMove events no longer move the form.
        isMouseDown = 0
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        LaRutaDameRegistro = CarpetaBaseLic + SeccionDeLicInstal
        ' Reloads the stored, still encrypted key into the box before closing. The instruction
        ' message appears only for Excel ordinals 9 to 11 and when a key exists.
        txtLicenseKey.Text = DameRegedTELRARA(LaRutaDameRegistro, CarpetaLicAsignada)
        If frmCargaDaldeVan.intEVersion >= 9 And frmCargaDaldeVan.intEVersion <= 11 Then
            If txtLicenseKey.Text <> "" Then
                MsgBox("El PRIMER Registro de la Licencia para USUARIOS en modo" & vbCrLf & "TEMPORAL de hasta 90 Días, NO tiene procesos que deten-" & vbCrLf & "gan su ACTIVACIÓN, para que usted; por medio de la Ven-" & vbCrLf & "tana de AS-FisCalc XL, pueda ver el tiempo que le queda --" & vbCrLf & "como vencimiento, para también usarla de inmediato." & vbCrLf & vbCrLf & "Al instalar la Licencia; para USUARIOS AUTORIZADOS de" & vbCrLf & "AS-FisCalc XL, se requiere leer un Código que se genera -" & vbCrLf & "automáticamente, y... Al abrirla de nuevo; por PRIMERA, " & vbCrLf & "vez con el Acceso directo, la Ventana ACTIVA del Comple-" & vbCrLf & "mento AS-FisCalc XL; NO mostrara los datos completos, - -" & vbCrLf & "acerca de su vencimiento." & vbCrLf & vbCrLf & "Esto es NORMAL porque, el registro debe ser leído de nuevo;" & vbCrLf & "solo CIERRE este Mensaje, la Ventana de AS-FisCalc XL y - -" & vbCrLf & "REPITA el proceso, para terminar el registro." & vbCrLf & vbCrLf & "Al aparecer de nuevo la Ventana de AS-FisCalc XL; los datos" & vbCrLf & "ya estarán completos y puede iniciar Microsoft Excel.", vbInformation + vbOKOnly, "AS-FisCalc XL")
            End If
        End If
        Close()
    End Sub
    ''' <summary>
    ''' Starts a new Excel instance through interop only to read its Version text, then quits it. A
    ''' version with no matching Case leaves both fields unchanged.
    ''' </summary>
    Private Sub DeterminaVersOffice()
        Dim ExcelVersion As String, appExcel As New Microsoft.Office.Interop.Excel.Application
        ExcelVersion = appExcel.Version

        Select Case ExcelVersion

            ' Maps Excel's version text to a display year and an increasing ordinal. Example:
            ' "16.0" gives "2016" and 9.
            Case "7.0"
                frmCargaDaldeVan.strEVersion = "95"
                frmCargaDaldeVan.intEVersion = 1
            Case "8.0"
                frmCargaDaldeVan.strEVersion = "97"
                frmCargaDaldeVan.intEVersion = 2
            Case "9.0"
                frmCargaDaldeVan.strEVersion = "2000"
                frmCargaDaldeVan.intEVersion = 3
            Case "10.0"
                frmCargaDaldeVan.strEVersion = "2002"
                frmCargaDaldeVan.intEVersion = 4
            Case "11.0"
                frmCargaDaldeVan.strEVersion = "2003"
                frmCargaDaldeVan.intEVersion = 5
            Case "12.0"
                frmCargaDaldeVan.strEVersion = "2007"
                frmCargaDaldeVan.intEVersion = 6
            Case "14.0"
                frmCargaDaldeVan.strEVersion = "2010"
                frmCargaDaldeVan.intEVersion = 7
            Case "15.0"
                frmCargaDaldeVan.strEVersion = "2013"
                frmCargaDaldeVan.intEVersion = 8
            Case "16.0"
                frmCargaDaldeVan.strEVersion = "2016"
                frmCargaDaldeVan.intEVersion = 9
            Case "17.0"
                frmCargaDaldeVan.strEVersion = "2019"
                frmCargaDaldeVan.intEVersion = 10
            Case "18.0"
                frmCargaDaldeVan.strEVersion = "2021"
                frmCargaDaldeVan.intEVersion = 11

        End Select

        ' Quit shuts down the Excel instance started above. Clearing the reference lets the COM
        ' object be released.
        appExcel.Quit()
        appExcel = Nothing
    End Sub

End Class
