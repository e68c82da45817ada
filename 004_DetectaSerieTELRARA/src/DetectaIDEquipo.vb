Imports ZalveRen.Enlaces
Imports TELRARACodEquipo.SntzLicTELRARA
Imports System.IO

''' <summary>
''' Borderless form that shows the identity series derived from the user's RFC and saves the chosen
''' encryption mode once. It copies a licence request to the clipboard. When the check in Load
''' returns a value other than the two expected codes, it removes four files.
''' </summary>
Public Class DetectaIDEquipo
    ''' <summary>
    ''' Shared initializers run once, in declaration order, the first time the class is used. Each
    ''' DesencriptaTELRARA field must therefore stay below the field it reads. Load later reloads
    ''' ElRfcEnc and ElCodEquipEnc, but the two derived copies keep their first values.
    ''' </summary>
    Public Shared ElRfcEnc As String = DameRegedTELRARA(CarpetaBaseLic & SeccionDeLicInstal, SerieInicial)
    Public Shared ElRfcTrad As String = DesencriptaTELRARA(TipoTlacNac, ElRfcEnc)
    Public Shared ElCodEquipEnc As String = DameRegedTELRARA(CarpetaBaseLic & SeccionDeLicInstal, SerieAsignada)
    Public Shared ElCodEquipTrad As String = DesencriptaTELRARA(TipoTlacNac, ElCodEquipEnc)
    Public Shared LaSerieDT As String = ""
    Public Shared LaSerie0 As String = ""
    Public Shared LaSerie1 As String = ""
    Public Shared LaSerie2 As String = ""
    Public Shared Intento1 As String = ""
    Public Shared Intento2 As String = ""
    Public Shared Intento3 As String = ""
    Public Shared Intento4 As String = ""
    Public Shared Intento5 As String = ""
    Public Shared IDdeEsteEquipo As String = ""

    Friend Shared ReadOnly Property CarpetaBaseLic() As String
        Get
            Return "Software\Microsoft"
        End Get
    End Property
    Friend Shared ReadOnly Property SeccionDeLicInstal() As String
        Get
            Return "\VBTD"
        End Get
    End Property
    Friend Shared ReadOnly Property SerieVerificada() As String
        Get
            Return "0mHURErKm4y3U3k2k6Q"
        End Get
    End Property
    Friend Shared ReadOnly Property CarpetaUsuarioLic() As String
        Get
            Return "BDXDr6Y2cCSnF6QGYZHcc1KO7hjbVPsgGt93hxQHw"
        End Get
    End Property
    Friend Shared ReadOnly Property SeccionDeInstalacLic() As String
        Get
            Return "XSAKo8vYPphNlWhCFSNP105RH1CcHIg0XdWYnxavrMc"
        End Get
    End Property
    Friend Shared ReadOnly Property SerieInicial() As String
        Get
            Return "unJ8cgLAZq6AnCkf0oM5"
        End Get
    End Property
    Friend Shared ReadOnly Property SerieAdicional() As String
        Get
            Return "2X9soKxBUIi26klRoyhJUw"
        End Get
    End Property
    Friend Shared ReadOnly Property SerieOpcional() As String
        Get
            Return "5NhEwVPySxWUkL2OZzq"
        End Get
    End Property
    Friend Shared ReadOnly Property SerieTotal() As String
        Get
            Return "aNMYZXBEYbLdvvuSqSqw"
        End Get
    End Property
    Friend Shared ReadOnly Property SerieAsignada() As String
        Get
            Return "HN54k0B0nQrhhjc3xj1ig"
        End Get
    End Property
    Friend Shared ReadOnly Property CarpetaBase() As String
        Get
            Return "Software\AS-FisCalcXL"
        End Get
    End Property
    Friend Shared ReadOnly Property CarpetaDatosGener() As String
        Get
            Return "\PHyrFAbn4qXvaoPe8MrA57CGI8g9xWPqVPkhq44OZY"
        End Get
    End Property
    ''' <summary>
    ''' Returns the trimmed DesencriptaTELRARA result of the value stored under
    ''' Software\Microsoft\VBTD, or an empty string. Load compares it with fixed codes.
    ''' </summary>
    Friend Shared Function DameLaVerificacion() As String
        Dim valRetorno As String = String.Empty
        Dim ValLicActivacion As String = String.Empty
        LaRutaDameRegistro = CarpetaBaseLic & SeccionDeLicInstal
        If Not String.IsNullOrEmpty(LaRutaDameRegistro) Then
            ValLicActivacion = DameRegedTELRARA(LaRutaDameRegistro, SerieVerificada)
            valRetorno = Trim(DesencriptaTELRARA(77, ValLicActivacion))
        Else
            valRetorno = ""
        End If
        Return valRetorno
    End Function
    Public Shared objVerifLicenciaDestino As String
    Public Shared LaRutaDameRegistro As String
    Public Shared EncriptadoPref As String
    Private EncripTlac As String = "wI1NhjOVc5Te0JIxwgVZEA=="
    ''' <summary>
    ''' Instance initializers run in textual order before the constructor body, so EncripTlac must
    ''' stay declared above this line. CInt throws when the returned text is not numeric, and then
    ''' the form cannot be constructed.
    ''' </summary>
    Public TipoNacTlac As Integer = CInt(DesencriptaTELRARA(2, EncripTlac))
    Private Sub cmbCriptoPref_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCriptoPref.SelectedIndexChanged
        ' Matching uses the exact displayed text, so these strings must equal the combo box items
        ' held in the form resources. The token left in EncriptadoPref is what gets stored and
        ' later compared in Load.
        If cmbCriptoPref.Text = "Elegir..." Then
            lblPrimPalab.Enabled = False
            lblPrimPalab.Text = "INACTIVADA"
            lblSegPalab.Enabled = False
            lblSegPalab.Text = "INACTIVADA"
            lblEncriptacionPref.Text = "DEBES ELEGIR TU MODO DE ENCRIPTACIÓN"
            EncriptadoPref = "Pendiente"
            btnRegistrarCriptoPref.Enabled = False
        ElseIf cmbCriptoPref.Text = "Por el RFC (Para usarse en TODOS sus Equipos)" Then
            lblPrimPalab.Enabled = True
            lblPrimPalab.Text = txtIngreseRFC.Text
            lblSegPalab.Enabled = False
            lblSegPalab.Text = "INACTIVADA"
            lblEncriptacionPref.Text = "INTERCAMBIO DE CLIENTES EN TODOS TUS EQUIPOS"
            EncriptadoPref = "PorRFC"
            btnRegistrarCriptoPref.Enabled = True
        ElseIf cmbCriptoPref.Text = "Por el ID-PC (Para usarse SOLO en UN Equipo)" Then
            lblPrimPalab.Enabled = False
            lblPrimPalab.Text = "INACTIVADA"
            lblSegPalab.Enabled = True
            lblSegPalab.Text = lblSerieTodos.Text
            lblEncriptacionPref.Text = "LOS CLIENTES SERAN ILEGIBLES EN OTROS EQUIPOS"
            EncriptadoPref = "PorEQUIPO"
            btnRegistrarCriptoPref.Enabled = True
        ElseIf cmbCriptoPref.Text = "Por AMBOS (SEGURIDAD TOTAL en UN Equipo)" Then
            lblPrimPalab.Enabled = True
            lblPrimPalab.Text = txtIngreseRFC.Text
            lblSegPalab.Enabled = True
            lblSegPalab.Text = lblSerieTodos.Text
            lblEncriptacionPref.Text = "LOS CLIENTES SERAN ILEGIBLES EN OTROS EQUIPOS"
            EncriptadoPref = "PorAMBOS"
            btnRegistrarCriptoPref.Enabled = True
        End If
    End Sub

    Private Sub btnRegistrarDatos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegistrarDatos.Click
        ' This is the label text as it stands, without the normalization applied in Load and
        ' txtIngreseRFC_Click.
        Dim ElRfcEntrado As String = txtIngreseRFC.Text
        Dim NocMsg1 As String = "Aviso de Activación y Personalización a los Usuarios de" & vbCrLf & "AS-FisCalc XL, el Complemento para Microsoft Excel que," & vbCrLf & vbCrLf &
                    "la Generación del CÓDIGO de EQUIPO es TEMPORAL" & vbCrLf & "y modificable hasta que, ingresas tu RFC personal que," & vbCrLf &
                    "lo hace PERMANENTE, la Personalización es de modo" & vbCrLf & "GENÉRICO y la interfaz de Usuario, NO mostrara tu" &
                    vbCrLf & "propia Personalización si, NO agregas tu RFC." & vbCrLf & vbCrLf &
                    "¿Deseas Continuar?..."
        ' DefaultButton2 makes No the default, so pressing Enter does not confirm.
        Dim FormaMsg1 As MsgBoxStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2
        Dim TituloMsg1 As String = "AVISO IMPORTANTE a USUARIOS..."
        Dim Mensaje1 = MsgBox(NocMsg1, FormaMsg1, TituloMsg1)
        If Mensaje1 = MsgBoxResult.Yes Then ' User chose Yes.
            ' Registered values take precedence. The series are derived from the RFC only when one
            ' of the five is empty.
            If Not Intento1 = "" And Not Intento2 = "" And Not Intento3 = "" And Not Intento4 = "" And Not Intento5 = "" Then
                txtIngreseRFC.Text = DesencriptaTELRARA(TipoNacTlac, Intento1)
                lblSerieCero.Text = DesencriptaTELRARA(TipoNacTlac, Intento2)
                lblSerieUno.Text = DesencriptaTELRARA(TipoNacTlac, Intento3)
                lblSerieDos.Text = DesencriptaTELRARA(TipoNacTlac, Intento4)
                lblSerieTres.Text = "EXCLUIDO"
                lblSerieTodos.Text = DesencriptaTELRARA(TipoNacTlac, Intento5)
                lblAvisoDeEdicion.Text = "IDENTIDAD GENERADA: (MODO PERMANENTE)"
                Label4.Text = "EL CODIGO DE EQUIPO FUE REGISTRADO"
                Label4.Enabled = False
                lblAvisoDeEdicion.Enabled = False
                txtIngreseRFC.Enabled = False
                btnRegistrarDatos.Enabled = False
            Else
                ' Arguments 1 to 5 fill the RFC label and the four series labels in that order.
                ' lblSerieTres always shows EXCLUIDO and never gets a derived value.
                txtIngreseRFC.Text = LaSerieDelEquipo(ElRfcEntrado, 1)
                lblSerieCero.Text = LaSerieDelEquipo(ElRfcEntrado, 2)
                lblSerieUno.Text = LaSerieDelEquipo(ElRfcEntrado, 3)
                lblSerieDos.Text = LaSerieDelEquipo(ElRfcEntrado, 4)
                lblSerieTres.Text = "EXCLUIDO"
                lblSerieTodos.Text = LaSerieDelEquipo(ElRfcEntrado, 5)
                lblAvisoDeEdicion.Text = "IDENTIDAD GENERADA: (MODO PERMANENTE)"
                Label4.Text = "EL CODIGO DE EQUIPO FUE REGISTRADO"
                Label4.Enabled = False
                lblAvisoDeEdicion.Enabled = False
                txtIngreseRFC.Enabled = False
            End If
            btnRegistrarDatos.Enabled = False
        Else ' User chose No.
            txtIngreseRFC.Enabled = True
            btnRegistrarDatos.Enabled = True
        End If
    End Sub
    Public Shared EncriptadoPrefalReg As String
    Public Shared LaRutaEscribeRegistro As String
    Private Sub btnRegistrarCriptoPref_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegistrarCriptoPref.Click
        LaRutaEscribeRegistro = CarpetaBase & CarpetaDatosGener & "\j0vb6bdDmSrf7WCuzx5a5A"
        ' The preference is written only once. Any non-empty stored value blocks a change, and the
        ' button is disabled either way.
        If DameRegedTELRARA(LaRutaEscribeRegistro, "CryptoPref") = "" Then
            EncriptadoPrefalReg = EncriptaTELRARA(77, EncriptadoPref)
            EscribeRegedTELRARA(LaRutaEscribeRegistro, "CryptoPref", EncriptadoPrefalReg)
            btnRegistrarCriptoPref.Enabled = False
        Else
            MsgBox("El modo de Encriptación YA fue elegido" & vbCrLf & "y además, YA fue REGISTRADO." & vbCrLf & vbCrLf &
                   "NO es posible CAMBIARLO", MsgBoxStyle.Critical, "AS-FisCalc XL")
            btnRegistrarCriptoPref.Enabled = False
        End If
    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' End stops the process at once, without FormClosing or Dispose running for open forms.
    ''' </summary>
    Private Sub btnTerminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTerminar.Click
        End
    End Sub
    Dim Rutaisam As String = "6UAxmiA404ZsbmRN6EAC+/0d4N94GHZFTXwjqtK8BPs="
    Dim Rutanyta As String = "nPqp8ANEN4i7O5WEnvchiKmvUSyWfIY1ijylfpur82hqkmimW4OruOMWduku+zWS"
    Dim Rutainfntd As String = "zZacev20OPSW+RL84SbOdA=="
    Dim Rutadirnt As String = "9hay0gcJIW6Er6XyNKl+iw=="
    ''' <summary>
    ''' These run at construction, before Load, and read the four fields just above, which must stay
    ''' declared first.
    ''' </summary>
    Dim InternoEnDll As String = DesencriptaTELRARA(77, Rutaisam)
    Dim InternoEnTDI As String = DesencriptaTELRARA(77, Rutanyta)
    Dim ExternoEnBase As String = DesencriptaTELRARA(77, Rutainfntd)
    Dim ExternoEnBase0 As String = DesencriptaTELRARA(77, Rutadirnt)
    Private Sub InstalAtributos()
        ' One Try covers all four deletes, so the first failing file stops the rest and only its
        ' message is shown.
        Try
            My.Computer.FileSystem.DeleteFile(InternoEnDll)
            My.Computer.FileSystem.DeleteFile(InternoEnTDI)
            My.Computer.FileSystem.DeleteFile(ExternoEnBase)
            My.Computer.FileSystem.DeleteFile(ExternoEnBase0)
        Catch ex As Exception
            MsgBox(ex.Message.ToString, vbCritical)
        End Try
    End Sub
    Private Sub RegresaAtributos()
        ' As with the deletes, the first failure skips the remaining files.
        Try
            SetAttr(InternoEnDll, FileAttribute.Normal)
            SetAttr(InternoEnTDI, FileAttribute.Normal)
            SetAttr(ExternoEnBase, FileAttribute.Normal)
            SetAttr(ExternoEnBase0, FileAttribute.Normal)
        Catch ex As Exception
            MsgBox(ex.Message.ToString, vbCritical)
        End Try
    End Sub
    Private Sub DetectaIDEquipo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim RutaXP As String = "zZacev20OPSW+RL84SbOdA=="
        Dim ruta1 As String = DesencriptaTELRARA(TipoTlacNac, RutaXP)
        Dim ElRfcEntrado As String = txtIngreseRFC.Text
        objVerifLicenciaDestino = DameLaVerificacion()
        ' The trimmed result of DameLaVerificacion picks one of three paths. "041712" runs the
        ' identification screen and "000000" only shows the uninstall notice. Any other value,
        ' empty included, also stores a fixed value and resets and deletes the four files before
        ' showing the same notice.
        If objVerifLicenciaDestino = "041712" Then
            txtIngreseRFC.Text = "INGRESE AQUI SU RFC"
            btnRegistrarDatos.Enabled = False
            If ElRfcEntrado = "INGRESE AQUI SU RFC" Then
                ElRfcEntrado = "XAXX010101000"
                Label4.Text = "EL CODIGO DE EQUIPO ES TEMPORAL"
            End If
            ' Normalization example: " xaxx-010101.000 " becomes "XAXX010101000".
            ' txtIngreseRFC_Click repeats the same steps, so both must change together for the
            ' same input to give the same text.
            ElRfcEntrado = Trim(ElRfcEntrado)
            ElRfcEntrado = Replace(ElRfcEntrado, "-", "")
            ElRfcEntrado = Replace(ElRfcEntrado, ".", "")
            ElRfcEntrado = Replace(ElRfcEntrado, ";", "")
            ElRfcEntrado = Replace(ElRfcEntrado, " ", "")
            ElRfcEntrado = UCase(ElRfcEntrado)
            ' When the file named by ruta1 is absent, the form only reports that it must run as
            ' administrator and closes, reading and writing nothing.
            If System.IO.File.Exists(ruta1) Then
                ElRfcEnc = DameRegedTELRARA(CarpetaBaseLic & SeccionDeLicInstal, SerieInicial)
                ElCodEquipEnc = DameRegedTELRARA(CarpetaBaseLic & SeccionDeLicInstal, SerieAsignada)
                ' Intento1 and Intento5 are seeded from DameRegedTELRARA. ActualizaSeries then
                ' overwrites any of the five with a non-empty GetSetting value and leaves the
                ' others as they are.
                Intento1 = ElRfcEnc
                Intento5 = ElCodEquipEnc
                ActualizaSeries()
                ' Stored series are shown only when all five are non-empty. Otherwise they are
                ' derived again from the RFC.
                If Not Intento1 = "" And Not Intento2 = "" And Not Intento3 = "" And Not Intento4 = "" And Not Intento5 = "" Then
                    txtIngreseRFC.Text = DesencriptaTELRARA(TipoNacTlac, Intento1)
                    lblSerieCero.Text = DesencriptaTELRARA(TipoNacTlac, Intento2)
                    lblSerieUno.Text = DesencriptaTELRARA(TipoNacTlac, Intento3)
                    lblSerieDos.Text = DesencriptaTELRARA(TipoNacTlac, Intento4)
                    lblSerieTres.Text = "EXCLUIDO"
                    lblSerieTodos.Text = DesencriptaTELRARA(TipoNacTlac, Intento5)
                    ' The generic RFC is accepted in its 13- and 12-character forms. With either
                    ' one the RFC stays editable and registration stays enabled.
                    If txtIngreseRFC.Text = "XAXX010101000" Or txtIngreseRFC.Text = "AXX010101000" Then
                        btnRegistrarDatos.Enabled = True
                        lblAvisoDeEdicion.Text = "IDENTIDAD REGISTRADA: (AUN Puede Editarla)"
                        Label4.Text = "CODIGO DE EQUIPO REGISTRADO TEMPORALMENTE"
                        txtIngreseRFC.Enabled = True
                        If cmbCriptoPref.Text = "Elegir..." Then
                            lblPrimPalab.Enabled = False
                            lblPrimPalab.Text = "INACTIVADA"
                            lblSegPalab.Enabled = False
                            lblSegPalab.Text = "INACTIVADA"
                            lblEncriptacionPref.Text = "DEBES ELEGIR TU MODO DE ENCRIPTACIÓN"
                        ElseIf cmbCriptoPref.Text = "Por el RFC (Para usarse en TODOS sus Equipos)" Then
                            lblPrimPalab.Enabled = True
                            lblPrimPalab.Text = txtIngreseRFC.Text
                            lblSegPalab.Enabled = False
                            lblSegPalab.Text = "INACTIVADA"
                            lblEncriptacionPref.Text = "INTERCAMBIO DE CLIENTES EN TODOS TUS EQUIPOS"
                        ElseIf cmbCriptoPref.Text = "Por el ID-PC (Para usarse SOLO en UN Equipo)" Then
                            lblPrimPalab.Enabled = False
                            lblPrimPalab.Text = "INACTIVADA"
                            lblSegPalab.Enabled = True
                            lblSegPalab.Text = lblSerieTodos.Text
                            lblEncriptacionPref.Text = "LOS CLIENTES SERAN ILEGIBLES EN OTROS EQUIPOS"
                        ElseIf cmbCriptoPref.Text = "Por AMBOS (SEGURIDAD TOTAL en UN Equipo)" Then
                            lblPrimPalab.Enabled = True
                            lblPrimPalab.Text = txtIngreseRFC.Text
                            lblSegPalab.Enabled = True
                            lblSegPalab.Text = lblSerieTodos.Text
                            lblEncriptacionPref.Text = "LOS CLIENTES SERAN ILEGIBLES EN OTROS EQUIPOS"
                        End If
                    ElseIf Not txtIngreseRFC.Text = "XAXX010101000" Or Not txtIngreseRFC.Text = "AXX010101000" Then
                        ElRfcEntrado = txtIngreseRFC.Text
                        txtIngreseRFC.Text = LaSerieDelEquipo(ElRfcEntrado, 1)
                        btnRegistrarDatos.Enabled = False
                        lblAvisoDeEdicion.Text = "IDENTIDAD REGISTRADA: (MODO PERMANENTE)"
                        Label4.Text = "EL CODIGO DE EQUIPO YA ESTA REGISTRADO"
                        txtIngreseRFC.Enabled = False
                        If cmbCriptoPref.Text = "Elegir..." Then
                            lblPrimPalab.Enabled = False
                            lblPrimPalab.Text = "INACTIVADA"
                            lblSegPalab.Enabled = False
                            lblSegPalab.Text = "INACTIVADA"
                            lblEncriptacionPref.Text = "DEBES ELEGIR TU MODO DE ENCRIPTACIÓN"
                        ElseIf cmbCriptoPref.Text = "Por el RFC (Para usarse en TODOS sus Equipos)" Then
                            lblPrimPalab.Enabled = True
                            lblPrimPalab.Text = txtIngreseRFC.Text
                            lblSegPalab.Enabled = False
                            lblSegPalab.Text = "INACTIVADA"
                            lblEncriptacionPref.Text = "INTERCAMBIO DE CLIENTES EN TODOS TUS EQUIPOS"
                        ElseIf cmbCriptoPref.Text = "Por el ID-PC (Para usarse SOLO en UN Equipo)" Then
                            lblPrimPalab.Enabled = False
                            lblPrimPalab.Text = "INACTIVADA"
                            lblSegPalab.Enabled = True
                            lblSegPalab.Text = lblSerieTodos.Text
                            lblEncriptacionPref.Text = "LOS CLIENTES SERAN ILEGIBLES EN OTROS EQUIPOS"
                        ElseIf cmbCriptoPref.Text = "Por AMBOS (SEGURIDAD TOTAL en UN Equipo)" Then
                            lblPrimPalab.Enabled = True
                            lblPrimPalab.Text = txtIngreseRFC.Text
                            lblSegPalab.Enabled = True
                            lblSegPalab.Text = lblSerieTodos.Text
                            lblEncriptacionPref.Text = "LOS CLIENTES SERAN ILEGIBLES EN OTROS EQUIPOS"
                        End If
                    End If
                    Label4.Enabled = False
                Else
                    ElRfcEntrado = LaSerieDelEquipo(ElRfcEntrado, 1)
                    If ElRfcEntrado = "XAXX010101000" Or ElRfcEntrado = "AXX010101000" Then
                        txtIngreseRFC.Text = "INGRESE AQUI SU RFC"
                        btnRegistrarDatos.Enabled = True
                    ElseIf Not ElRfcEntrado = "XAXX010101000" Or Not ElRfcEntrado = "AXX010101000" Then
                        txtIngreseRFC.Text = LaSerieDelEquipo(ElRfcEntrado, 1)
                        btnRegistrarDatos.Enabled = False
                    End If
                    lblSerieCero.Text = LaSerieDelEquipo(ElRfcEntrado, 2)
                    lblSerieUno.Text = LaSerieDelEquipo(ElRfcEntrado, 3)
                    lblSerieDos.Text = LaSerieDelEquipo(ElRfcEntrado, 4)
                    lblSerieTres.Text = "EXCLUIDO"
                    lblSerieTodos.Text = LaSerieDelEquipo(ElRfcEntrado, 5)
                    lblAvisoDeEdicion.Text = "IDENTIDAD GENERADA: (En modo Temporal)"
                    Label4.Text = "CODIGO DE EQUIPO SIN REGISTRAR"
                    lblAvisoDeEdicion.Enabled = False
                    Label4.Enabled = False
                End If
                ' This path must match the one written in btnRegistrarCriptoPref_Click. A stored
                ' preference locks the combo box, so the mode cannot be chosen a second time.
                LaRutaEscribeRegistro = CarpetaBase & CarpetaDatosGener & "\j0vb6bdDmSrf7WCuzx5a5A"
                If Not DameRegedTELRARA(LaRutaEscribeRegistro, "CryptoPref") = "" Then
                    EncriptadoPrefalReg = DameRegedTELRARA(LaRutaEscribeRegistro, "CryptoPref")
                    EncriptadoPref = DesencriptaTELRARA(77, EncriptadoPrefalReg)
                    cmbCriptoPref.Enabled = False
                    cmbCriptoPref.Text = "Su modo de encriptación YA FUE REGISTRADA"
                    Label8.Text = "USASTE LA(S) SIGUIENTE(S) LLAVE(S) DE ENCRIPTACION:"
                    Label9.Text = "CONFIGURACION REGISTRADA:"
                    ' These tokens must equal the ones cmbCriptoPref_SelectedIndexChanged sets. An
                    ' unrecognized token leaves the key labels as they were.
                    If EncriptadoPref = "PorRFC" Then
                        lblPrimPalab.Enabled = False
                        lblPrimPalab.Text = txtIngreseRFC.Text
                        lblSegPalab.Enabled = False
                        lblSegPalab.Text = "INACTIVADA"
                        lblEncriptacionPref.Text = "INTERCAMBIO DE CLIENTES EN TODOS TUS EQUIPOS"
                    ElseIf EncriptadoPref = "PorEQUIPO" Then
                        lblPrimPalab.Enabled = False
                        lblPrimPalab.Text = "INACTIVADA"
                        lblSegPalab.Enabled = False
                        lblSegPalab.Text = lblSerieTodos.Text
                        lblEncriptacionPref.Text = "LOS CLIENTES SERAN ILEGIBLES EN OTROS EQUIPOS"
                    ElseIf EncriptadoPref = "PorAMBOS" Then
                        lblPrimPalab.Enabled = False
                        lblPrimPalab.Text = txtIngreseRFC.Text
                        lblSegPalab.Enabled = False
                        lblSegPalab.Text = lblSerieTodos.Text
                        lblEncriptacionPref.Text = "LOS CLIENTES SERAN ILEGIBLES EN OTROS EQUIPOS"
                    End If
                Else
                    cmbCriptoPref.Enabled = True
                End If
            Else
                ' Hiding first keeps the half-loaded form off screen while the error box is up.
                Me.Hide()
                MessageBox.Show("Este Generador de Identidad, solo puede" & vbCrLf & "ser iniciado en modo de Administrador", "AS-FisCalc XL", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
            End If
        ElseIf objVerifLicenciaDestino = "000000" Then
            MsgBox("El Programa debe ser desinstalado en el" & vbCrLf & "Panel de Control, ya que a partir de Hoy" & vbCrLf & _
                    "la Llave de Activación se ha cambiado ó" & vbCrLf & "vencido y TODOS los componentes de --" & vbCrLf & "AS-FisCalc XL, mostraran letreros que" & vbCrLf & _
                    "le indicaran Errores de Instalación por -" & vbCrLf & "CADA llamado al Cálculo de CADA UNA" & vbCrLf & "de las Funciones TELRARA (En especial Excel)", _
                    MsgBoxStyle.Critical, "AS-FisCalc XL")
            Me.Close()
        Else
            LaRutaEscribeRegistro = CarpetaBase & CarpetaDatosGener
            EscribeRegedTELRARA(LaRutaEscribeRegistro, SerieVerificada, "ZXalaaeFCmkBQ6uwmAPnxA==")
            ' Attributes are set to Normal first because deleting a read-only file fails.
            ' InstalAtributos therefore has to run after RegresaAtributos.
            RegresaAtributos()
            InstalAtributos()
            MsgBox("El Programa debe ser desinstalado en el" & vbCrLf & "Panel de Control, ya que a partir de Hoy" & vbCrLf & _
                    "la Llave de Activación se ha cambiado ó" & vbCrLf & "vencido y TODOS los componentes de --" & vbCrLf & "AS-FisCalc XL, mostraran letreros que" & vbCrLf & _
                    "le indicaran Errores de Instalación por -" & vbCrLf & "CADA llamado al Cálculo de CADA UNA" & vbCrLf & "de las Funciones TELRARA (En especial Excel)", _
                    MsgBoxStyle.Critical, "AS-FisCalc XL")
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' GetSetting reads from HKEY_CURRENT_USER\Software\VB and VBA Program Settings. A missing
    ''' value returns the empty default, and the current Intento value is kept.
    ''' </summary>
    Private Sub ActualizaSeries()
        If Not GetSetting(CarpetaBaseLic, SeccionDeLicInstal, SerieInicial, String.Empty) = "" Then
            Intento1 = GetSetting(CarpetaBaseLic, SeccionDeLicInstal, SerieInicial)
        End If
        If Not GetSetting(CarpetaUsuarioLic, SeccionDeInstalacLic, SerieAdicional, String.Empty) = "" Then
            Intento2 = GetSetting(CarpetaUsuarioLic, SeccionDeInstalacLic, SerieAdicional)
        End If
        If Not GetSetting(CarpetaUsuarioLic, SeccionDeInstalacLic, SerieOpcional, String.Empty) = "" Then
            Intento3 = GetSetting(CarpetaUsuarioLic, SeccionDeInstalacLic, SerieOpcional)
        End If
        If Not GetSetting(CarpetaUsuarioLic, SeccionDeInstalacLic, SerieTotal, String.Empty) = "" Then
            Intento4 = GetSetting(CarpetaUsuarioLic, SeccionDeInstalacLic, SerieTotal)
        End If
        If Not GetSetting(CarpetaBaseLic, SeccionDeLicInstal, SerieAsignada, String.Empty) = "" Then
            Intento5 = GetSetting(CarpetaBaseLic, SeccionDeLicInstal, SerieAsignada)
        End If
    End Sub
    Private Sub lblSerieTodos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSerieTodos.Click
        DesencriptaTELRARA(TipoNacTlac, Intento5)
        ElIDgenerado1 = txtIngreseRFC.Text
        ElIDgenerado2 = lblSerieCero.Text
        ElIDgenerado3 = lblSerieUno.Text
        ElIDgenerado4 = lblSerieDos.Text
        ElIDgenerado5 = lblSerieTodos.Text
        Clipboard.Clear()
        Dim Pegado As String = "Mi Registro Federal de Causantes a REGISTRAR es: " & ElIDgenerado1 &
                                   ", La Serie Inicial es: " & ElIDgenerado2 &
                                   ", La Serie adicional es: " & ElIDgenerado3 &
                                   ", La Serie Extra es: " & ElIDgenerado4 &
                                   " y La Serie Registrada es: " & ElIDgenerado5 &
                                   ", necesito que me proporcionen mi Licencia por Suscripción ANUAL como USUARIA(O) " &
                                   "del Complemento a AS-FisCalc XL para Microsoft Excel; en servicio PAGADO que, por este mismo medio, " &
                                   "deberán enviarme los datos; para efectuar mi pago. También... Deseo en particular, " &
                                   "saber lo siguiente: (ESCRIBA AQUÍ LA INFORMACIÓN QUE DESEE AGREGAR), " &
                                   "para este efecto les informo que, estoy usando Microsoft Excel Versión 2016 o Superior."
        If Not Pegado = "" Then
            Dim TextoCopiado As String = "El Código de este Equipo se generó así: " & Pegado
            ' With one argument, SetDataObject keeps the data on the clipboard only while this
            ' process runs. The text must therefore be pasted before the program ends, and the
            ' modal box keeps the process alive meanwhile.
            Clipboard.SetDataObject(TextoCopiado)
            MessageBox.Show(TextoCopiado & ". Ahora puede utilizar ""Ctrl+V"" para pegarlo en su Mensaje de correo electrónico a: ""solicitosoporte@soporte-licencias.example"", solicitando su Paquete PERSONALIZADO de Instalación por Licenciamiento AUTORIZADO. (ATENCION: Por favor NO CIERRE ESTE MENSAJE; sin que pegue esta información, en algúna NOTA ó su Mensaje de correo)", "FUE COPIADO SU CODIGO DE EQUIPO", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Usted No ha generado ningún Texto a Copiar", "NO ES POSIBLE COPIAR EL DATO", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub lblSerieTodos_CursorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSerieTodos.CursorChanged
        Dim toolTip1 As New ToolTip
        ' Delays are in milliseconds: the balloon appears after 0.6 s and stays up to 30 s.
        toolTip1.InitialDelay = 600
        toolTip1.IsBalloon = True
        toolTip1.ToolTipIcon = ToolTipIcon.Info
        toolTip1.ToolTipTitle = "AS-FisCalc XL"
        toolTip1.AutoPopDelay = 30000
        Dim message As String
        message = "De un clic en esta Etiqueta si desea copiar" & vbCrLf & "su código de Equipo, para enviarlo en su --" & vbCrLf & _
                  "Mensaje de Correo electrónico." & vbCrLf & vbCrLf & _
                  "Ingrese a su cuenta ó Cliente de Correo que" & vbCrLf & "usa habitualmente y escriba el texto que --" & vbCrLf & _
                  "desee, después solo pegue el texto copiado" & vbCrLf & "por medio del Menú Edición ó bien..." & vbCrLf & vbCrLf & _
                  "Use ""Ctrl+V"" (Oprima: Tecla Ctrl y sin que" & vbCrLf & "la suelte también oprima la Tecla: V)."
        toolTip1.SetToolTip(lblSerieTodos, message)
    End Sub

    Private Sub txtIngreseRFC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIngreseRFC.Click
        ' Passing -1 for both positions centres the box. Cancel returns an empty string, which
        ' matches neither generic form and takes the second branch.
        txtIngreseRFC.Text = InputBox("Por favor; ingrese el Registro Federal de Causantes de la Persona que USARA legalmente ésta Aplicación, (el RFC, tal como lo desea usar para su Personalización, con 12 ó 13 Dígitos) - Por ejemplo, PUEDE modificar este RFC Gerérico:", "GENERAR ID DEL EQUIPO", "XAXX010101000", -1, -1)
        Dim ElRfcEntrado As String = txtIngreseRFC.Text
        ElRfcEntrado = Trim(ElRfcEntrado)
        ElRfcEntrado = Replace(ElRfcEntrado, "-", "")
        ElRfcEntrado = Replace(ElRfcEntrado, ".", "")
        ElRfcEntrado = Replace(ElRfcEntrado, ";", "")
        ElRfcEntrado = Replace(ElRfcEntrado, " ", "")
        ElRfcEntrado = UCase(ElRfcEntrado)
        ' The generic RFC yields a temporary identity and calls LaLlaveInterna. Any other value is
        ' treated as permanent and calls LaNuevaLlaveInterna.
        If ElRfcEntrado = "XAXX010101000" Or ElRfcEntrado = "AXX010101000" Then
            txtIngreseRFC.Text = Trim(LaSerieDelEquipo(ElRfcEntrado, 1))
            lblSerieCero.Text = Trim(LaSerieDelEquipo(ElRfcEntrado, 2))
            lblSerieUno.Text = Trim(LaSerieDelEquipo(ElRfcEntrado, 3))
            lblSerieDos.Text = Trim(LaSerieDelEquipo(ElRfcEntrado, 4))
            lblSerieTres.Text = "EXCLUIDO"
            lblSerieTodos.Text = Trim(LaSerieDelEquipo(ElRfcEntrado, 5))
            lblAvisoDeEdicion.Text = "IDENTIDAD GENERADA: (En modo TEMPORAL)"
            Label4.Text = "CODIGO DE EQUIPO REGISTRADO"
            CriptPass.LaLlaveInterna()
            btnRegistrarDatos.Enabled = False
            lblAvisoDeEdicion.Enabled = False
            Label4.Enabled = False
            txtIngreseRFC.Enabled = False
        ElseIf Not ElRfcEntrado = "XAXX010101000" Or Not ElRfcEntrado = "AXX010101000" Then
            ' The label keeps the text as entered, and only the series are derived from the
            ' normalized value.
            lblSerieCero.Text = Trim(LaSerieDelEquipo(ElRfcEntrado, 2))
            lblSerieUno.Text = Trim(LaSerieDelEquipo(ElRfcEntrado, 3))
            lblSerieDos.Text = Trim(LaSerieDelEquipo(ElRfcEntrado, 4))
            lblSerieTres.Text = "EXCLUIDO"
            lblSerieTodos.Text = Trim(LaSerieDelEquipo(ElRfcEntrado, 5))
            lblAvisoDeEdicion.Text = "IDENTIDAD GENERADA: (En modo PERMANENTE)"
            Label4.Text = "CODIGO DE EQUIPO REGISTRADO"
            CriptPass.LaNuevaLlaveInterna()
            btnRegistrarDatos.Enabled = False
            lblAvisoDeEdicion.Enabled = False
            Label4.Enabled = False
            txtIngreseRFC.Enabled = False
        End If
    End Sub

#Region " Movimiento del formulario "
    ''' <summary>
    ''' These are standard Windows values: &amp;HA1 is the non-client left-button-down message and 2
    ''' is the caption hit-test code.
    ''' </summary>
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = &H2

    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" ( _
        ByVal hwnd As Integer, _
        ByVal wMsg As Integer, _
        ByVal wParam As Integer, _
        ByRef lParam As Object) _
    As Integer

    Private Declare Function ReleaseCapture Lib "user32" Alias "ReleaseCapture" _
    () As Integer

    Private Sub DetectaIDEquipo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Mover_Formulario(Me)
        End If
    End Sub

    ''' <summary>
    ''' The form has no border or caption, so this passes Windows a caption click and its own move
    ''' loop drags the form. ReleaseCapture has to come first so the form no longer holds the mouse
    ''' capture. SendMessage returns only when the drag ends, so the hand cursor shows for the whole
    ''' move.
    ''' </summary>
    Public Sub Mover_Formulario(ByVal frm As Form)
        'Quita la seleccion
        ReleaseCapture()

        'Cambia el icono del cursor para indicar que se puede mover
        Me.Cursor = Cursors.Hand

        'Mueve el formulario
        SendMessage(frm.Handle.ToInt32, WM_NCLBUTTONDOWN, HTCAPTION, 0)

        'Regresar el cursor a la forma original
        Me.Cursor = Cursors.Default

    End Sub
#End Region
End Class
