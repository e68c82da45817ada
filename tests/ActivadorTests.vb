Imports UtilerCodEqTELRARA
Imports ZalveRen

Public Class ActivadorTests

    Private ReadOnly Cripto As New UtilCodEqTELRARA

    <Fact>
    Public Sub CadaVarianteDevuelveElDatoSoloConSuMismaLlave()
        Dim PorTipo As String = Cripto.EncriptaTELRARA(2, "Dato del usuario")
        Assert.NotEqual("Dato del usuario", PorTipo)
        Assert.Equal("Dato del usuario", Cripto.DesencriptaTELRARA(2, PorTipo))
        Assert.Null(Cripto.DesencriptaTELRARA(3, PorTipo))

        Dim PorLlave As String = Cripto.EncriptaCtsTELRARA("GOMA800101AB1", "1500.50")
        Assert.Equal("1500.50", Cripto.DesencriptaCtsTELRARA("GOMA800101AB1", PorLlave))
        Assert.Null(Cripto.DesencriptaCtsTELRARA("XAXX010101000", PorLlave))

        Dim PorDos As String = Cripto.EncriptarEnTELRARA("Palabra", "GOMA800101AB1", "Nómina")
        Assert.Equal("Nómina", Cripto.DesencriptarEnTELRARA("Palabra", "GOMA800101AB1", PorDos))
        Assert.Null(Cripto.DesencriptarEnTELRARA("GOMA800101AB1", "Palabra", PorDos))
    End Sub

    <Fact>
    Public Sub LosLiteralesOcultosNoSeDescifran()
        Assert.Null(Cripto.DesencriptaTELRARA(2, "wI1NhjOVc5Te0JIxwgVZEA=="))
        Assert.Null(Cripto.DesencriptaTELRARA(77, "nPqp8ANEN4i7O5WEnvchiKmvUSyWfIY1ijylfpur82hqkmimW4OruOMWduku+zWS"))
        Assert.Null(Cripto.DesencriptaTELRARA(0, ""))
    End Sub

    <Fact>
    Public Sub ElRegistroGuardaYDevuelveElValor()
        Assert.Equal("", Enlaces.DameRegedTELRARA("Software\PruebaTELRARA", "NoExiste"))
        Enlaces.EscribeRegedTELRARA("Software\PruebaTELRARA", "Valor", "abc")
        Assert.Equal("abc", Enlaces.DameRegedTELRARA("Software\PruebaTELRARA", "Valor"))
    End Sub

    <Fact>
    Public Sub LaSerieDelEquipoDependeDelRFC()
        Assert.Equal("GOMA800101AB1", Enlaces.DamElIDEquipo("GOMA800101AB1", 1))
        Assert.Equal(Enlaces.DamElIDEquipo("GOMA800101AB1", 5), Enlaces.DamElIDEquipo("GOMA800101AB1", 5))
        Assert.NotEqual(Enlaces.DamElIDEquipo("GOMA800101AB1", 5), Enlaces.DamElIDEquipo("XAXX010101000", 5))
        Assert.NotEqual(Enlaces.DamElIDEquipo("GOMA800101AB1", 2), Enlaces.DamElIDEquipo("GOMA800101AB1", 3))
    End Sub

    <Fact>
    Public Sub SinLicenciaElActivadorNoEncuentraLaVerificacion()
        ' Start: ValidateKey goes on only with "041712"; with no licence stored it refuses.
        Assert.Equal(0, frmCargaDaldeVan.TipoNacTlac)
        Assert.Equal("", frmCargaDaldeVan.DameLaVerificacion())
    End Sub

End Class
