' Encodes up to five identifier strings taken from the DetectaIDEquipo form and stores each one in
' the registry, skipping any value that already matches. LaLlaveInterna and LaNuevaLlaveInterna
' both first check that a file exists at a path decoded from a fixed string; without that file
' they only show an error. They fill ElIDgenerado1 to 5, set IDentdelEquipo from the fifth value,
' and then call EscribeSeries, which relies on those values already being set.
Imports System.IO
Imports ZalveRen.Enlaces
Module CriptPass
    Public LaRutaDameRegistro As String
    Public LaLlaveDeEq As String
    Public PuedeSerLaIDEq As String
    Public IDentdelEquipo As String
    ''' <summary>
    ''' Each one holds the encoded form of one identifier once EscribeSeries has run, and stays
    ''' empty until then.
    ''' </summary>
    Public LaSerieDTReg As String = ""
    Public LaSerie0Reg As String = ""
    Public LaSerie1Reg As String = ""
    Public LaSerie2Reg As String = ""
    ''' <summary>
    ''' These are the key, section and value names that EscribeSeries combines for each GetSetting,
    ''' SaveSetting and EscribeRegedTELRARA call.
    ''' </summary>
    Friend ReadOnly Property CarpetaBaseLic() As String
        Get
            CarpetaBaseLic = "Software\Microsoft"
        End Get
    End Property
    Friend ReadOnly Property SeccionDeLicInstal() As String
        Get
            SeccionDeLicInstal = "\VBTD"
        End Get
    End Property
    Friend ReadOnly Property CarpetaUsuarioLic() As String
        Get
            CarpetaUsuarioLic = "BDXDr6Y2cCSnF6QGYZHcc1KO7hjbVPsgGt93hxQHw"
        End Get
    End Property
    Friend ReadOnly Property SeccionDeInstalacLic() As String
        Get
            SeccionDeInstalacLic = "XSAKo8vYPphNlWhCFSNP105RH1CcHIg0XdWYnxavrMc"
        End Get
    End Property
    Friend ReadOnly Property SerieInicial() As String
        Get
            SerieInicial = "unJ8cgLAZq6AnCkf0oM5"
        End Get
    End Property
    Friend ReadOnly Property SerieAdicional() As String
        Get
            SerieAdicional = "2X9soKxBUIi26klRoyhJUw"
        End Get
    End Property
    Friend ReadOnly Property SerieOpcional() As String
        Get
            SerieOpcional = "5NhEwVPySxWUkL2OZzq"
        End Get
    End Property
    Friend ReadOnly Property SerieTotal() As String
        Get
            SerieTotal = "aNMYZXBEYbLdvvuSqSqw"
        End Get
    End Property
    Friend ReadOnly Property SerieAsignada() As String
        Get
            SerieAsignada = "HN54k0B0nQrhhjc3xj1ig"
        End Get
    End Property
    Friend ReadOnly Property CarpetaRutaReged() As String
        Get
            CarpetaRutaReged = "SOFTWARE\AS-FisCalcXL"
        End Get
    End Property
    Friend ReadOnly Property CarpetaDelRespaldo() As String
        Get
            CarpetaDelRespaldo = "a2GLw1wdpLJwgcFte9Ugwg"
        End Get
    End Property
    Friend ReadOnly Property SeccionDelNomEquipo() As String
        Get
            SeccionDelNomEquipo = "5IHPv6yCnfv62aVmLiS8w"
        End Get
    End Property
    ''' <summary>
    ''' If ElIDgenerado5 is non-empty, the form is not read and only IDentdelEquipo is recomputed;
    ''' otherwise all five identifiers come from the form. In both cases EscribeSeries then stores
    ''' them.
    ''' </summary>
    Public Sub LaLlaveInterna()
        Dim Archi As String = "zZacev20OPSW+RL84SbOdA=="
        Dim LaRuta As String = DesencriptaTELRARA(TipoTlacNac, Archi)
        ' If the file is absent, nothing is computed or stored, and only the error box appears.
        If File.Exists(LaRuta) Then
            If ElIDgenerado5 <> "" Then
                IDentdelEquipo = EncriptaTELRARA(TipoTlacNac, ElIDgenerado5)
            Else
                LaSerieRFC = DetectaIDEquipo.txtIngreseRFC.Text
                ElIDgenerado1 = LaSerieRFC
                LaSerieNombre = DetectaIDEquipo.lblSerieCero.Text
                ElIDgenerado2 = LaSerieNombre
                LaSeriePagoEfect = DetectaIDEquipo.lblSerieUno.Text
                ElIDgenerado3 = LaSeriePagoEfect
                ElIDgenerado4 = DetectaIDEquipo.lblSerieDos.Text
                ElIDgenerado5 = DetectaIDEquipo.lblSerieTodos.Text
                IDentdelEquipo = EncriptaTELRARA(TipoTlacNac, ElIDgenerado5)
            End If
            EscribeSeries()
        Else
            MsgBox("El Programa NO cuenta con la Instalación" & vbCrLf &
                   "correctamente configurada.", MsgBoxStyle.Critical, "ERROR DE INSTALACION")
        End If
    End Sub
    ''' <summary>
    ''' Unlike LaLlaveInterna, this always re-reads the form when the RFC text is not one of the two
    ''' listed values, and only in that case writes to the registry.
    ''' </summary>
    Public Sub LaNuevaLlaveInterna()
        Dim Archi As String = "zZacev20OPSW+RL84SbOdA=="
        Dim LaRuta As String = DesencriptaTELRARA(TipoTlacNac, Archi)
        ' This is read before the file check, so LaSerieRFC changes even when the installation
        ' check fails.
        LaSerieRFC = DetectaIDEquipo.txtIngreseRFC.Text
        If File.Exists(LaRuta) Then
            If LaSerieRFC <> "XAXX010101000" And LaSerieRFC <> "AXX010101000" Then
                ElIDgenerado1 = LaSerieRFC
                LaSerieNombre = DetectaIDEquipo.lblSerieCero.Text
                ElIDgenerado2 = LaSerieNombre
                LaSeriePagoEfect = DetectaIDEquipo.lblSerieUno.Text
                ElIDgenerado3 = LaSeriePagoEfect
                ElIDgenerado4 = DetectaIDEquipo.lblSerieDos.Text
                ElIDgenerado5 = DetectaIDEquipo.lblSerieTodos.Text
                IDentdelEquipo = EncriptaTELRARA(TipoTlacNac, ElIDgenerado5)
                EscribeSeries()
            Else
                ' For the two listed RFC values nothing is written; the ID is rebuilt from
                ' whatever ElIDgenerado5 already holds, which may be empty.
                IDentdelEquipo = EncriptaTELRARA(TipoTlacNac, ElIDgenerado5)
            End If
        Else
            MsgBox("El Programa NO cuenta con la Instalación" & vbCrLf &
                   "correctamente configurada.", MsgBoxStyle.Critical, "ERROR DE INSTALACION")
        End If
    End Sub
    ''' <summary>
    ''' Each of the five identifiers is encoded, compared with the stored value read with an empty
    ''' default, and written only when the two differ. Repeated calls with unchanged identifiers
    ''' therefore write nothing.
    ''' </summary>
    Public Sub EscribeSeries()
        LaSerie0Reg = EncriptaTELRARA(TipoTlacNac, ElIDgenerado1)
        Dim StLicInstal As String = GetSetting(CarpetaBaseLic, SeccionDeLicInstal, SerieInicial, String.Empty)
        ' The empty Then branch means a match needs no action; a missing value reads as empty and
        ' so gets written.
        If StLicInstal = LaSerie0Reg Then
        Else
            ' Gives "Software\Microsoft\VBTD". Values 1 and 5 go through EscribeRegedTELRARA,
            ' while values 2 to 4 use SaveSetting under CarpetaUsuarioLic.
            LaRutaEscribeRegistro = CarpetaBaseLic & SeccionDeLicInstal
            EscribeRegedTELRARA(LaRutaEscribeRegistro, SerieInicial, LaSerie0Reg)
        End If

        LaSerie1Reg = EncriptaTELRARA(TipoTlacNac, ElIDgenerado2)
        ' GetSetting and SaveSetting keep their values under the current user's VB and VBA Program
        ' Settings key, with CarpetaUsuarioLic as the application name.
        Dim StLicUsu As String = GetSetting(CarpetaUsuarioLic, SeccionDeInstalacLic, SerieAdicional, String.Empty)
        If StLicUsu = LaSerie1Reg Then
        Else
            SaveSetting(CarpetaUsuarioLic, SeccionDeInstalacLic, SerieAdicional, LaSerie1Reg)
        End If

        LaSerie2Reg = EncriptaTELRARA(TipoTlacNac, ElIDgenerado3)
        Dim StLicUsuOp As String = GetSetting(CarpetaUsuarioLic, SeccionDeInstalacLic, SerieOpcional, String.Empty)
        If StLicUsuOp = LaSerie2Reg Then
        Else
            SaveSetting(CarpetaUsuarioLic, SeccionDeInstalacLic, SerieOpcional, LaSerie2Reg)
        End If

        LaSerieDTReg = EncriptaTELRARA(TipoTlacNac, ElIDgenerado4)
        Dim StLicUsuTot As String = GetSetting(CarpetaUsuarioLic, SeccionDeInstalacLic, SerieTotal, String.Empty)
        If StLicUsuTot = LaSerieDTReg Then
        Else
            SaveSetting(CarpetaUsuarioLic, SeccionDeInstalacLic, SerieTotal, LaSerieDTReg)
        End If

        ' The fifth value is built from ElIDgenerado5, the same input the calling subs use for
        ' IDentdelEquipo.
        LaSerieAsignada = EncriptaTELRARA(TipoTlacNac, ElIDgenerado5)
        Dim StLicInstAsig As String = GetSetting(CarpetaBaseLic, SeccionDeLicInstal, SerieAsignada, String.Empty)
        If StLicInstAsig = LaSerieAsignada Then
        Else
            LaRutaEscribeRegistro = CarpetaBaseLic & SeccionDeLicInstal
            EscribeRegedTELRARA(LaRutaEscribeRegistro, SerieAsignada, LaSerieAsignada)
        End If
    End Sub
End Module
