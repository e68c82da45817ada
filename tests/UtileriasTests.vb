Imports System.Reflection
Imports DaldeVan

Public Class UtileriasTests

    ' CalculaRFC and CalculaCURP stand behind a closed File.Exists of their own; their parts are
    ' Private, so they are called by name.
    Private Function Privada(Nombre As String, ParamArray Datos() As Object) As Object
        Return GetType(LasUtilerias).GetMethod(Nombre, BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Datos)
    End Function

    <Fact>
    Public Sub ElRFCYElCURPDeUnaPersona()
        Dim Clave As String = Privada("ArmaRFC", "EMMA", "GOMEZ", "DIAZ", "561231") &
                              LasUtilerias.HomoclaveRFC("EMMA", "GOMEZ", "DIAZ")
        Assert.Equal("GODE561231GR8", Clave & LasUtilerias.DigitoVerificadorRFC(Clave))
        ' In the check digit "&" is worth 24 and "Ñ" 38.
        Assert.Equal("0", LasUtilerias.DigitoVerificadorRFC("ÑIPJ800101AB"))
        Assert.Equal("2", LasUtilerias.DigitoVerificadorRFC("&UJU8001013X"))
        ' A particle is cut as a whole word only, not from the end of a surname.
        Privada("QuitaExtraNom", "JUAN", "ROBLES GIL", "")
        Assert.Equal("ROBLES GIL", GetType(LasUtilerias).GetField("ApellidoPaternoTemp", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing))

        Assert.Equal("HEGG560427", Privada("ArmaCURP", "GLORIA", "HERNANDEZ", "GARCIA", "560427"))
        Assert.Equal("4", Privada("DigitoVerificador", "HEGG560427MVZRRL0"))
    End Sub

    <Fact>
    Public Sub ElRFCDeUnaEmpresa()
        ' Three words or more give initials; the type written after the name gives no letter.
        Assert.Equal("SIA8211294L3", MasUtilerias.CalculaRFCPM("Sonora Industrial Azucarera, S. de R.L.", "S. DE R.L.", #11/29/1982#))
        ' Particles and company words are left out: two words left.
        Assert.Equal("ANO9901018V9", MasUtilerias.CalculaRFCPM("ALIMENTOS DEL NORTE", "", #1/1/1999#))
        ' One word gives its first three letters; the check digit counts a leading space.
        Assert.Equal("BIM011108NF5", MasUtilerias.CalculaRFCPM("BIMBO, S.A. DE C.V.", "S.A. DE C.V.", #11/8/2001#))
    End Sub

    <Fact>
    Public Sub LaEdadYLaAntiguedadPorElRFC()
        Dim Hoy As Date = Date.Today
        Dim Fecha As String = Format(DateSerial(Hoy.Year - 30, Hoy.Month - 2, 1), "yyMMdd")
        Assert.Equal(30, MasUtilerias.LaEdadPorElRFC("GODE" & Fecha & "GR8", 1))
        Assert.Equal(2, MasUtilerias.LaEdadPorElRFC("GODE" & Fecha & "GR8", 2))
        Assert.Equal(Hoy.Day - 1, MasUtilerias.LaEdadPorElRFC("GODE" & Fecha, 3))
        Assert.Equal(30, MasUtilerias.AntiguedPorElRFC("SIA" & Fecha & "4L3", 1))
        Assert.Equal(0, MasUtilerias.AntiguedPorElRFC("SIA" & Fecha, 4))
        ' A date that is not one throws; EdadPorElRFC turns that into 0.
        Assert.ThrowsAny(Of Exception)(Function() MasUtilerias.LaEdadPorElRFC("GODE561331", 1))
    End Sub

    <Fact>
    Public Sub LosDatosDelCURP()
        Assert.Equal("27/04/1956", LasUtilerias.DatosExtraidCURP("HEGG560427MVZRRL04", 1))
        Assert.Equal("MUJER", LasUtilerias.DatosExtraidCURP("HEGG560427MVZRRL04", 2))
        Assert.Equal("VERACRUZ", LasUtilerias.DatosExtraidCURP("HEGG560427MVZRRL04", 3))
        Assert.Equal("0", LasUtilerias.DatosExtraidCURP("HEGG560427MVZRRL04", 4))
        ' A letter in position 17 means a birth from 2000 on.
        Assert.Equal("08/03/2005", LasUtilerias.DatosExtraidCURP("PEXJ050308HNEXXXA1", 1))
        Assert.Equal("NACIDO EXTRANJERO", LasUtilerias.DatosExtraidCURP("PEXJ050308HNEXXXA1", 3))
        Assert.Null(LasUtilerias.DatosExtraidCURP("HEGG561327MVZRRL04", 1))
        Assert.Null(LasUtilerias.DatosExtraidCURP("HEGG560427", 4))
    End Sub

    <Fact>
    Public Sub ElDigitoVerificadorDelNSS()
        Assert.Equal(3, LasUtilerias.DigVerificadorNSS("1234567890"))
        Assert.Equal("12345678903", LasUtilerias.VerificaNSS("12345678900", 1))
        Assert.Equal("3", LasUtilerias.VerificaNSS("1234567890", 2))
        Assert.Throws(Of ArgumentException)(Function() LasUtilerias.DigVerificadorNSS("123456789"))
        Assert.Throws(Of ArgumentException)(Function() LasUtilerias.VerificaNSS("12345A7890", 1))
    End Sub

    <Fact>
    Public Sub LosNumerosRomanos()
        Assert.Equal("MCMXCIV", LasUtilerias.ConvDecimARom(1994))
        Assert.Equal("MMMCMXCIX", LasUtilerias.ConvDecimARom(3999))
        Assert.Equal("MQ", LasUtilerias.ConvDecimARom(4000))
        Assert.Equal("MZCMXCIX", LasUtilerias.ConvDecimARom(9999))
        Assert.ThrowsAny(Of ArgumentException)(Function() LasUtilerias.ConvDecimARom(0))
        Assert.ThrowsAny(Of ArgumentException)(Function() LasUtilerias.ConvDecimARom(10000))
        Assert.Equal(1994, LasUtilerias.ConvRomADecim("mcmxciv"))
        Assert.Equal(8000, LasUtilerias.ConvRomADecim("QMMM"))
        Assert.Throws(Of ArgumentException)(Function() LasUtilerias.ConvRomADecim("IIII"))
        Assert.Throws(Of ArgumentException)(Function() LasUtilerias.ConvRomADecim("ABC"))
    End Sub

    <Fact>
    Public Sub LosNumerosDeUnTextoEnLetra()
        Assert.Equal("Pague tres cajas de ciento veinticinco piezas, cero sobrantes",
                     LasUtilerias.TradLiter("Pague 3 cajas de 125 piezas, 0 sobrantes"))
        ' Only the first ten words, only natural numbers of up to 14 digits.
        Assert.Equal("a b c d e f g h i diez 11", LasUtilerias.TradLiter("a b c d e f g h i 10 11"))
        Assert.Equal("1.5 kg y 123456789012345", LasUtilerias.TradLiter("1.5 kg y 123456789012345"))
    End Sub

End Class
