Imports System.Reflection
Imports UtilMonedExTELRARA

Public Class TradMonedaTests

    ' NumLet, NumLetDEsp and NumLetDIng are not Public: called by name, behind ValidaUsuario.
    Private Shared Function Letras(Rutina As String, Importe As Double) As String
        Return GetType(TradMoneda).GetMethod(Rutina, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New TradMoneda, New Object() {Importe})
    End Function

    <Fact>
    Public Sub SinLicenciaElConvertidorSeNiega()
        ' ValidaUsuario reads no stored licence and throws before any message box.
        Assert.Throws(Of InvalidCastException)(Function() New TradMoneda().ConvLet(1234.5))
    End Sub

    <Theory>
    <InlineData(1, "un ")>
    <InlineData(15, "quince ")>
    <InlineData(16, "dieciseis ")>
    <InlineData(21, "veintiun ")>
    <InlineData(34, "treinta y cuatro ")>
    <InlineData(100, "cien ")>
    <InlineData(101, "ciento un ")>
    <InlineData(1234, "un mil doscientos treinta y cuatro ")>
    <InlineData(1000000, "un millon, ")>
    <InlineData(2500000, "dos millones, quinientos mil ")>
    <InlineData(1000000000, "un mil millones, ")>
    <InlineData(2500000000, "dos mil quinientos millones, ")>
    <InlineData(1001000000, "un mil un millones, ")>
    <InlineData(1000000000000, "un billon, ")>
    <InlineData(10000000000000, "diez billones, ")>
    Public Sub NumLetEscribeEnEspanol(Importe As Double, Texto As String)
        Assert.Equal(Texto, Letras("NumLet", Importe))
    End Sub

    <Theory>
    <InlineData(1000000000, "un billon, ")>
    <InlineData(2000000000, "dos billones, ")>
    <InlineData(1500000000, "un billon, quinientos millones, ")>
    <InlineData(1001000000, "un billon, un millon, ")>
    <InlineData(1000000000000, "un trillon, ")>
    <InlineData(10000000000000, "diez trillones, ")>
    Public Sub NumLetDEspNombraLosGruposDeDolares(Importe As Double, Texto As String)
        Assert.Equal(Texto, Letras("NumLetDEsp", Importe))
    End Sub

    <Theory>
    <InlineData(1, "one ")>
    <InlineData(13, "thirteen ")>
    <InlineData(21, "twenty one ")>
    <InlineData(45, "forty five ")>
    <InlineData(115, "one hundred fifteen ")>
    <InlineData(1000, "one thousand, ")>
    <InlineData(2000000, "two millions, ")>
    <InlineData(1000000000, "one billion, ")>
    <InlineData(1500000000, "one billion, five hundred millions, ")>
    <InlineData(2000000000, "two billions, ")>
    <InlineData(10000000000000, "ten trillions, ")>
    Public Sub NumLetDIngEscribeEnIngles(Importe As Double, Texto As String)
        Assert.Equal(Texto, Letras("NumLetDIng", Importe), ignoreCase:=True)
    End Sub

End Class
