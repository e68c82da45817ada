Imports System.Reflection
Imports DetectaSerieTELRARA
Imports TELRARACodEquipo
Imports ZalveRen

Public Class DetectaSerieTests

    ' The form's handlers are Private; they are reached here the way the form's events reach them.
    Private Shared Sub Invoca(ByVal Forma As DetectaIDEquipo, ByVal Rutina As String, ParamArray Argumentos As Object())
        GetType(DetectaIDEquipo).GetMethod(Rutina, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Forma, Argumentos)
    End Sub

    <Fact>
    Public Sub SinLicenciaElInicioNoEncuentraLaVerificacion()
        ' DetectaIDEquipo_Load goes on only with "041712" or "000000"; with no licence stored it refuses.
        Assert.Equal(0, ConectoresEquipoTELRARA.TipoTlacNac)
        Assert.Equal("", DetectaIDEquipo.DameLaVerificacion())
    End Sub

    <Fact>
    Public Sub LaIdentidadTemporalYLaPermanenteSalenDelRFC()
        ' txtIngreseRFC_Click: the generic RFC is shown as it is (temporary identity); any other RFC
        ' gives series of its own (permanent identity).
        Dim Generico As String = "XAXX010101000", Propio As String = "GOMA800101AB1"
        Assert.Equal(Generico, SntzLicTELRARA.LaSerieDelEquipo(Generico, 1))
        Assert.Equal(20, SntzLicTELRARA.LaSerieDelEquipo(Propio, 5).Length)
        For Serie As Integer = 2 To 5
            Assert.NotEqual(SntzLicTELRARA.LaSerieDelEquipo(Generico, Serie), SntzLicTELRARA.LaSerieDelEquipo(Propio, Serie))
        Next
    End Sub

    <Fact>
    Public Sub LasSeriesRegistradasSeLeenComoLasLeeLaForma()
        Dim Series As String() = {"GOMA800101AB1", "Inicial", "Adicional", "Extra", "Equipo"}
        ElIDgenerado1 = Series(0) : ElIDgenerado2 = Series(1) : ElIDgenerado3 = Series(2)
        ElIDgenerado4 = Series(3) : ElIDgenerado5 = Series(4)
        CriptPass.EscribeSeries()
        ' A second call with the same series compares them with what is stored and changes nothing.
        CriptPass.EscribeSeries()
        ' DetectaIDEquipo_Load: 1 and 5 from DameRegedTELRARA, then ActualizaSeries reads the others.
        Dim Ruta As String = DetectaIDEquipo.CarpetaBaseLic & DetectaIDEquipo.SeccionDeLicInstal
        DetectaIDEquipo.Intento1 = Enlaces.DameRegedTELRARA(Ruta, DetectaIDEquipo.SerieInicial)
        DetectaIDEquipo.Intento5 = Enlaces.DameRegedTELRARA(Ruta, DetectaIDEquipo.SerieAsignada)
        Using Forma As New DetectaIDEquipo
            Invoca(Forma, "ActualizaSeries")
            Dim Leidas As String() = {DetectaIDEquipo.Intento1, DetectaIDEquipo.Intento2, DetectaIDEquipo.Intento3, DetectaIDEquipo.Intento4, DetectaIDEquipo.Intento5}
            Assert.DoesNotContain(Series(0), Leidas)
            Assert.Equal(Series, Leidas.Select(Function(Leida) Enlaces.DesencriptaTELRARA(Forma.TipoNacTlac, Leida)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ElComplementoMuestraLaSerieQueRegistroElPrograma()
        ElIDgenerado1 = "GOMA800101AB1" : ElIDgenerado2 = "Inicial" : ElIDgenerado3 = "Adicional"
        ElIDgenerado4 = "Extra" : ElIDgenerado5 = "Equipo"
        CriptPass.EscribeSeries()
        Assert.Equal("LICENCIA: Equipo, DEL RFC: GOMA800101AB1", DaldeVan.LasUtilerias.DameSerieDeEquipo(""))
    End Sub

    <Fact>
    Public Sub LaPreferenciaDeEncriptacionSeRegistraYBloqueaElBoton()
        Using Forma As New DetectaIDEquipo
            Assert.Equal("Elegir...", Forma.cmbCriptoPref.Text)
            Forma.cmbCriptoPref.SelectedIndex = 0
            Assert.Equal("PorRFC", DetectaIDEquipo.EncriptadoPref)
            Assert.True(Forma.btnRegistrarCriptoPref.Enabled)
            Invoca(Forma, "btnRegistrarCriptoPref_Click", Nothing, EventArgs.Empty)
            Assert.False(Forma.btnRegistrarCriptoPref.Enabled)
        End Using
        ' What is stored now sends any later click to the refusal, and Load locks the choice.
        Dim Guardada As String = Enlaces.DameRegedTELRARA(DetectaIDEquipo.LaRutaEscribeRegistro, "CryptoPref")
        Assert.Equal("PorRFC", Enlaces.DesencriptaTELRARA(77, Guardada))
    End Sub

End Class
