Imports Microsoft.Win32
Imports DaldeVan

''' <summary>
''' Cell encryption as the host calls it, with an RFC and an equipment code stored where the
''' equipment-ID program stores them; and the refusals of the functions that check the licence, of
''' which none is stored.
''' </summary>
Public Class CifradoYLicenciaTests

    <Fact>
    Public Sub CadaCifradoDevuelveElDatoSoloConSuPropiaLlave()
        Dim Seccion As String = CarpetaBaseLic & SeccionDeLicInstal
        Dim Cripto As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        Cripto.IngresaReged(Seccion, AreaDelRFC, Cripto.EncriptaTELRARA(TipoNacTlac, "GOMA800101AB1"))
        Cripto.IngresaReged(Seccion, AreaDeEquipo, Cripto.EncriptaTELRARA(TipoNacTlac, "EQ4F2A9C"))
        Try
            Const Dato As String = "Sueldo 4200.00"
            Assert.Equal(Dato, DesencriptarTELRARA(EncriptarTELRARA(Dato)))
            Assert.Equal(Dato, DesencriptaPorRFC(EncriptaPorRFC(Dato)))
            Assert.Equal(Dato, DesencriptaPorIDdelQUIPO(EncriptaPorIDdelEQUIPO(Dato)))
            Assert.Equal(Dato, DesencriptadoTOTAL(EncriptadoTOTAL(Dato)))
            Assert.Equal(Dato, DesencriptadoPERSONAL("Palabra1", EncriptadoPERSONAL("Palabra1", Dato)))
            Assert.Null(DesencriptadoPERSONAL("Palabra2", EncriptadoPERSONAL("Palabra1", Dato)))
            Assert.Null(DesencriptaPorRFC(EncriptaPorIDdelEQUIPO(Dato)))
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(Seccion)
        End Try
    End Sub

    <Fact>
    Public Sub SinLicenciaLasCantidadesEnLetraYElEstatusSeNieganSinAviso()
        ' Each one stops at converting the empty licence value, before any message box.
        Assert.Throws(Of InvalidCastException)(Function() ConvLet(1234.5, ""))
        Assert.Throws(Of InvalidCastException)(Function() ConvLetDSp(1234.5, ""))
        Assert.Throws(Of InvalidCastException)(Function() ConvLetD(1234.5, ""))
        Assert.Throws(Of InvalidCastException)(Function() ConvLetEu(1234.5, ""))
        Assert.Throws(Of InvalidCastException)(Function() ConvNumObj(3, "CAJA"))
        Assert.Throws(Of InvalidCastException)(Function() ElEstatusDeDaldeVan(""))
    End Sub

End Class
