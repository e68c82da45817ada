Imports DaldeVan.InterfasesCpp

''' <summary>
''' The add-in's calculation functions over the stand-in of the four native libraries
''' (stubs/native), which returns the sum of each argument times its position. The expected value
''' is that sum over the arguments the worksheet function should pass (dates in the order of its
''' Declare, zone letters A/B/C as 1/2/3), followed through the function's own work, so a swapped
''' or lost argument fails. Functions that ask ValidaUsuario first are reached only by the last test.
''' </summary>
Public Class CalculosTests

    ''' <summary>The stand-in's sum: first argument x1, second x2, ...</summary>
    Private Shared Function S(ParamArray a() As Double) As Double
        Dim t As Double
        For i = 0 To a.Length - 1
            t += (i + 1) * a(i)
        Next
        Return t
    End Function

    Private Shared Sub Igual(esperado As Double, obtenido As Double)
        Assert.Equal(esperado, obtenido, 6)
    End Sub

    ' Every minimum-wage function asks ValidaUsuario first; SBCSemRed looks up the zone-A minimum
    ' of its date as the floor of the SBC, and returns it when the SBC comes out below.
    <Fact> Public Sub SalarioMinimo_PisoDelSBC()
        Igual(S(2021, 3, 17, 1, 1), SBCSemRed(#3/17/2021#, 0, 0, 0, 0, 0, 0, 0, 0))
    End Sub

    <Fact> Public Sub UMA_y_UMI()
        Igual(S(2021, 3, 17, 2), UMA(#3/17/2021#, 2))
        Igual(S(2021, 3, 17), UMI(#3/17/2021#))
    End Sub

    ' BuscarINPC asks ValidaUsuario; the updates look the index up by year and month.
    <Fact> Public Sub ActualizacionPorINPC()
        Igual(S(2012, 4, 2020, 9, 5, 1000), ActualizacionInflacionaria(#4/10/2012#, #9/5/2020#, 1000, 5))
        Igual(S(2010, 4, 2025, 9, 5, 1000), ActualizacionInflacionaria(#4/10/2008#, #9/5/2030#, 1000, 5))
        Igual(S(2012, 2020, 5, 1000), ActualizInflacPension73(#4/10/2012#, #9/5/2020#, 1000, 5))
        Igual(S(2012, 4, 10, 2020, 9, 5, 1, 1000), ActualizarValor(#4/10/2012#, #9/5/2020#, 1, 1000))
    End Sub

    <Fact> Public Sub ActualizacionYRecargos()
        Igual(S(2019, 1, 17, 2020, 6, 3, 4, 1500.5), ActualizarContrib(#1/17/2019#, #6/3/2020#, 4, 1500.5))
        Igual(S(2019, 1, 17, 2020, 6, 3, 3, 800), ActualizarMod40(#1/17/2019#, #6/3/2020#, 3, 800))
        ' An origin after the payment, or a payment in a later month than now, gives 0.
        Igual(0, ActualizarContrib(#6/3/2020#, #1/17/2019#, 4, 1500.5))
        Igual(0, ActualizarMod40(#1/17/2019#, Date.Today.AddMonths(2), 3, 800))
    End Sub

    ' The tariff lookups search one cent above the income.
    <Fact> Public Sub TarifasISR()
        Igual(S(2021, 2, 10000 + 0.01), TarifaMensual(2021, 2, 10000))
        Igual(S(2021, 3, 10000 + 0.01, 30.4), TarifaMensualAj(2021, 3, 10000, 30.4))
    End Sub

    ' IsrDiario applies the daily tax to the average day and multiplies it back by the days.
    <Fact> Public Sub IsrPorPeriodo()
        Igual(S(2021, 3500 / 7) * 7, IsrDiario(2021, 3500, 7))
        Igual(S(2021, 5000, 10), IsrDecenal(2021, 5000, 10))
    End Sub

    <Fact> Public Sub AjustesISR()
        Igual(S(2021, 6, 15, 9000, 700, 50, 15.4, 9500, 300), IsrAjustePerMens(2021, 6, 15, 9000, 700, 50, 15.4, 9500, 300))
        Igual(S(2021, 5, 300, 90000, 7000, 500, 30, 9500, 300), IsrAjustePerEjerc(2021, 5, 300, 90000, 7000, 500, 30, 9500, 300))
    End Sub

    <Fact> Public Sub IsrConPrevisionSocial()
        Igual(S(2021, 3, 17, 4, 2, 15, 400, 1200, 300), IsrAPerMensMasPrevSoc(#3/17/2021#, 4, "b", 15, 400, 1200, 300))
        Igual(S(2021, 3, 17, 4, 3, 200, 400, 9000, 700), IsrAPerAnualMasPrevSoc(#3/17/2021#, 4, "C", 200, 400, 9000, 700))
    End Sub

    <Fact> Public Sub IsrPagosExtraordinarios()
        Igual(S(2021, 3, 17, 7, 1, 2, 12000, 400), IsrExtraordRLISR(#3/17/2021#, 7, "a", 2, 12000, 400))
    End Sub

    <Fact> Public Sub SubsidioParaElEmpleo()
        Igual(S(2021, 3, 1500, 7), SpeSemanal(#3/17/2021#, 1500, 7))
        Igual(S(2021, 6, 5000 + 0.01), TarifaSubsParaEmp(2021, 6, 5000))
        Igual(S(2021, 6, 5000 + 0.01, 20), TarifaSubsParaEmpAj(2021, 6, 5000, 20))
    End Sub

    ' IsrBimestralRIF asks ValidaUsuario; TarifaBimestral is the RIF tariff, by bimester name.
    <Fact> Public Sub RIFeIDE()
        Igual(S(2016, 3, 4, 8000 + 0.01), TarifaBimestral(2016, "Tercer", 4, 8000))
        Igual(S(2016, 0, 4, 8000 + 0.01), TarifaBimestral(2016, "tercer", 4, 8000))
        Igual(S(2012, 2, 30000), IsrPorIDE(2012, 2, 30000))
    End Sub

    ' Dates go day, month, year here. DiasDelEjercicio asks ValidaUsuario.
    <Fact> Public Sub AntiguedadYVacaciones()
        Assert.Equal(CInt(S(5, 8, 2010, 17, 3, 2021, 2)), AntyDiasVacFechCalc(#8/5/2010#, #3/17/2021#, 2))
    End Sub

    <Fact> Public Sub FactorDeIntegracion()
        Igual(S(5, 8, 2010, 17, 3, 2021, 1, 20, 14, 0.3, 0.25), FactorDeIntFechCalc(#8/5/2010#, #3/17/2021#, 1, 20, 14, 0.3, 0.25))
    End Sub

    ' SDI, SBC and SBCJornRed ask ValidaUsuario. Up to 31/01/2015 the floor is the caller's minimum.
    <Fact> Public Sub SDIySBC()
        Igual(S(2021, 3, 17, 1, 5, 2, 400, 1.0493, 141.7, 20, 35), SBCSemRed(#3/17/2021#, 1, 5, 2, 400, 1.0493, 141.7, 20, 35))
        Igual(5000, SBCSemRed(#1/15/2014#, 1, 5, 2, -10000, 0, 5000, 0, 0))
        Igual(S(1, 61, 450, 12000), SBCMasIngVar(1, 61, 450, 12000))
    End Sub

    ' Wages at or below the zone minimum are lifted to it and the worker's dues are added.
    <Fact> Public Sub CuotasImssInfonavitTotales()
        Dim smg = S(2021, 3, 17, 2, 1)
        Igual(S(2021, 3, 17, 30, 3200, 0.5, smg) + S(2021, 3, 3200, 61, smg),
              CuotasImssInfonPat(3000, #3/17/2021#, 30, 61, 3200, 0.5, "B", "Frontera Norte"))
        Igual(S(2021, 3, 17, 30, smg, smg) + S(61, smg, smg) + S(2021, 3, 17, 30, smg, 0.5, smg) + S(2021, 3, smg, 61, smg),
              CuotasImssInfonPat(500, #3/17/2021#, 30, 61, 520, 0.5, "B", "Frontera Norte"))
        Igual(S(2021, 3, 17, 30, 3200, smg), CuotasImssInfonObr(3000, #3/17/2021#, 30, 30, 3200, "B", "Resto del País"))
        Igual(0, CuotasImssInfonObr(500, #3/17/2021#, 30, 30, 520, "B", "Resto del País"))
    End Sub

    <Fact> Public Sub CuotasPorRama()
        Igual(S(0.5, 400, 30), CuotaDeRiesgoDeTrabajo(0.5, 400, 30))
        Igual(S(2021, 3, 17, 400, 30), CuotaExedDeEnfyMatPat(#3/17/2021#, 400, 30))
        Igual(S(2021, 3, 400, 30, 141.7), CuotaDeCesyVejPat(#3/17/2021#, 400, 30, 141.7, 1))
        Igual(S(2021, 3, 400, 141.7), CuotaDeCesyVejPat(#3/17/2021#, 400, 30, 141.7, 2))
        Igual(0, CuotaDeCesyVejPat(#3/17/2021#, 400, 30, 141.7, 3))
    End Sub

    <Fact> Public Sub BuscaCuotasImss()
        Igual(S(2021, 3, 400, 141.7), BuscarCuotaCEAV(#3/17/2021#, 400, 141.7))
        Igual(S(2021, 3, 14), BuscarOtrasCuotasImssInfon(#3/17/2021#, 14))
    End Sub

    ' Days outside 0 to 366 go as 0; an answer outside 0 to 3 gives 0.
    <Fact> Public Sub CuotaModalidad40()
        Igual(S(2021, 3, 17, 3, 30, 2500, 141.7), CalcularCuotaMod40(#3/17/2021#, 30, 2500, 141.7, 3))
        Igual(S(2021, 3, 17, 1, 0, 2500, 141.7), CalcularCuotaMod40(#3/17/2021#, 400, 2500, 141.7, 1))
        Igual(0, CalcularCuotaMod40(#3/17/2021#, 30, 2500, 141.7, 4))
    End Sub

    <Fact> Public Sub AmortizacionInfonavit()
        Igual(S(2021, 3, 17, 61, 58, 4, 4, 15, 25.5), AmortizInfonavitPorFactorDeDesc(#3/17/2021#, 25.5, 15, 61, 58, 4, 4))
        Igual(S(61, 58, 4, 2, 1200, 15), AmortizInfonavitPorCuotaFija(1200, 15, 61, 58, 4, 2))
        Igual(S(58, 4, 3, 15, 89.62, 3000, 0.2), AmortizInfonavPorcentDeDesc98(3000, 0.2, 15, 89.62, 58, 4, 3))
        Igual(S(58, 4, 3, 15, 3000, 0.2), AmortizInfonavitPorPorcentDeDesc(3000, 0.2, 15, 58, 4, 3))
    End Sub

    <Fact> Public Sub PensionLey73()
        Igual(S(2020, 6, 30, 2024, 1200, 1, 2, 0, 62, 9, 650.5), CalculaPensionLey73(#6/30/2020#, #2/3/2024#, 1200, 1, 2, 0, 62, 650.5, 9))
        Igual(S(2020, 6, 30, 1200, 1, 2, 0, 62, 5, 650.5), AsignacionesPensionLey73(#6/30/2020#, 1200, 1, 2, 0, 62, 650.5, 5))
    End Sub

    ' SalarioDiarioNominal calls the 40- or 48-hour routine by (period days, rest days); other pairs give 0.
    <Fact> Public Sub SalarioNominalYFactoresDeDias()
        Igual(S(1, 2, 5, 8, 400, 1, 7), SalarioDiarioNominal(1, 2, 5, 8, 400, 1, 7, 2))
        Igual(S(4, 1, 0, 0, 400, 1, 15.2083), SalarioDiarioNominal(4, 1, 0, 0, 400, 1, 15.2083, 2))
        Igual(0, SalarioDiarioNominal(1, 2, 5, 8, 400, 1, 7, 3))
        Igual(S(2, 11, 4, 1), FactorPorDiasLaboradosQuincenal(2, 11, 4, 1))
        Igual(S(3, 1, 20, 8, 2), FactorPorDiasLaboradosMensual(3, 1, 20, 8, 2))
    End Sub

    ' After 31/01/2015 Aguinaldo and the overtime take the UMA of the date; the overtime also takes
    ' the zone minimum.
    <Fact> Public Sub ConceptosDeNomina()
        Igual(S(2021, 1, 365, 400, 15, S(2021, 12, 15, 1)), Aguinaldo(#12/15/2021#, "A", 1, 365, 400, 15))
        Igual(S(9, 9, 10, 8, 8, 0, 0, 6, 8, 400, S(2021, 3, 17, 3, 1), S(2021, 3, 17, 1)),
              HorasExtras(9, 9, 10, 8, 8, 0, 0, 6, 8, 400, #3/17/2021#, "C"))
        Igual(S(12, 6, 2, 400, 0.25, 141.7), PrimaVacacional(12, 6, 2, 400, 0.25, 141.7))
        Igual(S(1, 1, 400, 0, 141.7), DescansoLaborado(1, 1, 400, 0, 141.7))
    End Sub

    ' FondoDeAhorro, Alimentos, Despensa and PremioPorAsistencia ask ValidaUsuario.
    <Fact> Public Sub Prestaciones()
        Igual(S(1, 1, 2000, 450, 7, 7, 141.7), Habitacion(1, 1, 2000, 450, 7, 7, 141.7))
        Igual(S(4, 1, 450, 0.1, 15, 15), PremioPorPuntualidad(4, 1, 450, 0.1, 15, 15))
    End Sub

    ' With no licence stored, ValidaUsuario throws before any calculation.
    <Fact> Public Sub SinLicenciaRehusa()
        Assert.Throws(Of InvalidCastException)(Function() SalarioMinimoPais(#3/17/2021#, "A", 1))
    End Sub

End Class
