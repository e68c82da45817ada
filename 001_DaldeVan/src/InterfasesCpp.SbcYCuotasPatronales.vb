' Exposes Excel worksheet functions through Excel-DNA for Mexican payroll contributions: the
' integration factor, the integrated daily wage (SDI), the contribution base wage (SBC) for full,
' reduced-week and reduced-shift schedules, employer IMSS/INFONAVIT quotas and Modalidad 40
' quotas. Each public function splits its Date argument into year, month and day integers and
' hands them, with the other arguments, to an internal calculator that takes those components. The
' SDI and SBC wrappers share one pattern: pick a floor, either a looked-up minimum wage after the
' reference date FechaRefSDI or the caller's SalMinGenArea up to it, and return whichever is
' greater, the floor or the delegated result. SDI, SBC and SBCJornRed call ValidaUsuario before
' computing. CuotasImssInfonPat first normalizes day counts and salaries, then branches on whether
' the worker sits at the minimum wage and on whether the IMSS and INFONAVIT day counts match.
Imports ExcelDna.Integration
Imports VB = Microsoft.VisualBasic

''' <summary>
''' Members of a VB Module are implicitly Shared, which is the form Excel-DNA registers as worksheet
''' functions; the ExcelFunction attributes supply the category and help text shown in Excel's
''' function wizard.
''' </summary>
Public Module InterfasesCpp

#Region " PARTE PATRONAL-II = IMSS, INFONAVIT "

#Region " Massive Errors "

    ''' <summary>
    ''' Pure pass-through: no validation happens here, so the range of Respuesta (1 to 6) and the
    ''' rule that optional days or percentages count only when above the legal minimum are left
    ''' entirely to ElFactorDeIntFechCalc.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="El FactorDeIntFechCalc: Es el Factor de Integración a UNA fecha DESEADA y fijo del Trabajador, CON opciones de ajuste del Aguinaldo, Días de Vacaciones, Prima Vacacional, Prima Dominical, (superiores a los de Ley) más Otros Ingresos y Variables por día", HelpTopic:="https://help.example/factor-de-integracion-a-fecha-de-calculo.html")>
    Public Function FactorDeIntFechCalc(<ExcelArgument(Description:="Indique la Fecha de Ingreso del Trabajador (Formato: DD/MM/AAAA) que servirá de base para calcular la antigüedad y su correspondiente periodo vacacional")> ByVal FechaDeIngreso As Date,
                                        <ExcelArgument(Description:="Indique la Fecha de CALCULO deseado (Formato: DD/MM/AAAA) que servirá como base especifico, para calcular el Factor de integración a UNA fecha deseada")> ByVal FechaDeCalculo As Date,
                                        <ExcelArgument(Description:="Ingrese EL número que corresponda a la Respuesta de cálculo deseada: 1.- El Factor Total, 2.- Fact Aguin, 3.- Fact Prim Vac, 4.- Fact Prim Dom 5.- La Antigüedad, 6.- Días De Vacaciones")> ByVal Respuesta As Integer,
                                        <ExcelArgument(Description:="Ingrese el número de Días de Aguinaldo opcionales; que se deben establecer como base de ESTE cálculo, pero considere que SOLO se tomaran en cuenta, SI SON SUPERIORES A LOS DE LEY")> ByVal DiasAguinOpcional As Integer,
                                        <ExcelArgument(Description:="Ingrese el número de Días de Vacaciones opcionales; que se deben establecer como base de ESTE cálculo, pero considere que SOLO se tomaran en cuenta, SI SON SUPERIORES A LOS DE LEY")> ByVal DiasVacacOpcional As Integer,
                                        <ExcelArgument(Description:="Ingrese el Porcentaje de Prima Vacacional opcional; que se debe establecer como base de ESTE cálculo, pero considere que SOLO se tomara en cuenta, SI ES SUPERIOR A LA DE LEY. (En formato decimal: 30% es 0.30)")> ByVal PrimVacacOpcional As Double,
                                        <ExcelArgument(Description:="SOLO si le es aplicable al Trabajador(a) en modo fijo; sea la de Ley ó sea Superior a la de Ley, Ingrese el Porcentaje de la Prima Dominical opcional que se debe establecer como base de ESTE cálculo")> ByVal PrimDominical As Double) As Double

        Dim AnioIng As Integer = Year(FechaDeIngreso)
        Dim MesIng As Integer = Month(FechaDeIngreso)
        Dim DiaIng As Integer = VB.Day(FechaDeIngreso)

        Dim AnioCalc As Integer = Year(FechaDeCalculo)
        Dim MesCalc As Integer = Month(FechaDeCalculo)
        Dim DiaCalc As Integer = VB.Day(FechaDeCalculo)

        ' The callee takes day, month, year for the hire date followed by the same triple for the
        ' calculation date; every argument is a plain Integer, so swapping any two would still
        ' compile but would give wrong seniority.
        Return ElFactorDeIntFechCalc(DiaIng, MesIng, AnioIng, DiaCalc, MesCalc, AnioCalc,
                                     Respuesta, DiasAguinOpcional, DiasVacacOpcional, PrimVacacOpcional, PrimDominical)

    End Function


    ''' <summary>
    ''' Returns the SDI from ElSDI, raised to a minimum floor when it falls below it; SalMinGenArea
    ''' plays two roles, as an input to ElSDI and as the floor for dates up to the reference date.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="SDI - Es el Salario Diario Integrado fijo del Trabajador, (Multiplicado por el Factor de Integración) al que automáticamente, se ajustan las Prestaciones de Ley (Factor de integración a Fecha actual ó a Fecha deseada), SIN Ingresos Variables por día", HelpTopic:="https://help.example/salario-diario-integrado--sdi-.html")>
    Public Function SDI(<ExcelArgument(Description:="Indique la Fecha de CALCULO deseado (Formato: DD/MM/AAAA) que servirá como base especifico, para calcular el Salario Diario integrado a UNA fecha deseada")> ByVal FechaDeseada As Date,
                        <ExcelArgument(Description:="Ingrese el Monto del Salario Diario base que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para el esta prestación")> ByVal SalarioDiario As Double,
                        <ExcelArgument(Description:="Ingrese el Factor de Integración deseado (A la fecha actual ó a la fecha de Calculo) para efectuar el calculo que le sea aplicable")> ByVal FactorDeInt As Double,
                        <ExcelArgument(Description:="Indique el monto que corresponde al Salario Mínimo General del área a la que pertenece el Trabajador(a), pero considere que ESTE, debe corresponder al mismo Factor de Integración de cálculo (a la FECHA ACTUAL ó la Fecha deseada)")> ByVal SalMinGenArea As Double) As Double

        ' Esta petición de Id y Búsqueda de procedencia por Usuario (No AName), Esta debajo de la Función y/ó Macro particular y/ó específico.
        ValidaUsuario()

        ' Punto de partida o Fecha cero de la reforma 
        Dim FechaRefSDI As Date = #1/31/2015#
        Dim Anio, Mes, Dia As Integer
        Dim ImporSDI As Double
        Dim TopeMinimo As Double

        Anio = Year(FechaDeseada)
        Mes = Month(FechaDeseada)
        Dia = VB.Day(FechaDeseada)

        ' The comparison is strict, so a FechaDeseada equal to FechaRefSDI still takes the
        ' caller's SalMinGenArea as the floor; only later dates switch to the looked-up value.
        If FechaDeseada > FechaRefSDI Then
            ' After the reference date the floor comes from the date lookup with zone code 1, so
            ' the caller's SalMinGenArea no longer limits the result and only feeds ElSDI.
            TopeMinimo = SalarioMinimoMexico(Anio, Mes, Dia, 1, 1) ' 1 para la A
        Else
            TopeMinimo = SalMinGenArea ' Debe ser el SMG del Area Geográfica que corresponda
        End If

        ' SalMinGenArea goes to ElSDI in both branches, whichever source the floor came from.
        ImporSDI = ElSDI(Anio, Mes, Dia, SalarioDiario, FactorDeInt, SalMinGenArea)

        ' Example: if ElSDI yields 240.50 and the floor is 250.00, the function returns 250.00; a
        ' result of 300.00 is returned unchanged. The return value is set by assigning to the
        ' function name.
        If ImporSDI < TopeMinimo Then 'NO lo DEJO pasar el tope Mínimo
            SDI = TopeMinimo
        Else
            SDI = ImporSDI
        End If

    End Function


    ''' <summary>
    ''' Same floor-then-delegate shape as SDI, but Respuesta, fixed daily extras and the daily share
    ''' of variable income are forwarded to ElSBC, which decides how they combine.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Salario Base de Cotización: Es el Salario Diario Integrado fijo y/ó mixto con Variables del Trabajador; al que automáticamente, se ajustan las Prestaciones de Ley (con el Factor de integración a Fecha actual ó a Fecha deseada), MÁS otros Ingresos y Variables por día", HelpTopic:="https://help.example/salario-base-de-cotizacion--sbc-.html")>
    Public Function SBC(<ExcelArgument(Description:="Indique la Fecha de CALCULO deseado (Formato: DD/MM/AAAA) que servirá como base especifico, para calcular el Salario Base de Cotización a UNA fecha deseada")> ByVal FechaDeseada As Date,
                        <ExcelArgument(Description:="El Resultado deseado: 1.- El Importe del SBC, 2.- Tope Mínimo de SBC, 3.- Tope Máximo de SBC")> ByVal Respuesta As Integer,
                        <ExcelArgument(Description:="Ingrese el Monto del Salario Diario Nominal que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para esta prestación")> ByVal SalarioDiario As Double,
                        <ExcelArgument(Description:="Ingrese el Factor de Integración deseado (A la fecha actual ó a la fecha de Calculo) para efectuar el calculo que le sea aplicable")> ByVal FactorDeInt As Double,
                        <ExcelArgument(Description:="Indique el monto que corresponde al Salario Mínimo General del área a la que pertenece el Trabajador(a), pero considere que ESTE, debe corresponder al mismo Factor de Integración de cálculo (a la FECHA ACTUAL ó la Fecha deseada)")> ByVal SalMinGenArea As Double,
                        <ExcelArgument(Description:="En caso de existir y de ser procedentes; ingrese aquí el Monto total de Otros Ingresos diarios, que de carácter fijo tenga el Trabajador(a), SOLO LOS DE CUANTÍA CONOCIDA, NO SON los de tipo variable")> ByVal OtrosIngresDiarios As Double,
                        <ExcelArgument(Description:="Si le es aplicable; Ingrese aquí el Monto de la parte proporcional DIARIA, del total de los Ingresos variables, que el Trabajador(a) obtuvo en el Bimestre anterior y que será la base de cálculo para el Bimestre en curso")> ByVal SalarioVariabPorDia As Double) As Double

        ' Esta petición de Id y Búsqueda de procedencia por Usuario (No AName), Esta debajo de la Función y/ó Macro particular y/ó específico.
        ValidaUsuario()

        ' Punto de partida o Fecha cero de la reforma 
        Dim FechaRefSDI As Date = #1/31/2015#
        Dim Anio, Mes, Dia As Integer
        Dim ImporSBC As Double
        Dim TopeMinimo As Double

        Anio = Year(FechaDeseada)
        Mes = Month(FechaDeseada)
        Dia = VB.Day(FechaDeseada)

        ' Strictly later than FechaRefSDI uses the looked-up minimum; up to and including that
        ' date the caller's SalMinGenArea is the floor.
        If FechaDeseada > FechaRefSDI Then
            TopeMinimo = SalarioMinimoMexico(Anio, Mes, Dia, 1, 1) ' 1 para la A
        Else
            TopeMinimo = SalMinGenArea ' Debe ser el SMG del Area Geográfica que corresponda
        End If

        ' Respuesta is forwarded untouched, so whatever ElSBC returns for options 1, 2 or 3 goes
        ' through the floor comparison below.
        ImporSBC = ElSBC(Anio, Mes, Dia, Respuesta, SalarioDiario, FactorDeInt, SalMinGenArea, OtrosIngresDiarios, SalarioVariabPorDia)

        ' The floor is applied whatever Respuesta selected, so a value below TopeMinimo for option
        ' 2 or 3 is also replaced by TopeMinimo.
        If ImporSBC < TopeMinimo Then 'NO lo DEJO pasar el tope Mínimo
            SBC = TopeMinimo
        Else
            SBC = ImporSBC
        End If

    End Function


    ''' <summary>
    ''' Reduced-week variant: DiasLaborables (Integer) and DiasDeDescansoPer (Double) are forwarded
    ''' to ElSBCSemRed, which works out the proportional seventh day, and the result is floored the
    ''' same way as SBC.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="SBCSemRed - El Salario Diario Integrado fijo y/ó mixto con Variables en Semana reducida del Trabajador; al que automáticamente, se ajustan la proporción del Septimo día y  las Prestaciones de Ley (con el Factor de integración a Fecha actual ó a Fecha deseada), MÁS otros Ingresos y Variables por día", HelpTopic:="https://help.example/sbc-para-semana-reducida.html")>
    Public Function SBCSemRed(<ExcelArgument(Description:="Indique la Fecha de CALCULO deseado (Formato: DD/MM/AAAA) que servirá como base especifico, para calcular el Salario Base de Cotización en Semana Reducida a UNA fecha deseada")> ByVal FechaDeseada As Date,
                        <ExcelArgument(Description:="El Resultado deseado: 1.- El Importe del SBC, 2.- Tope Mínimo de SBC, 3.- Tope Máximo de SBC")> ByVal Respuesta As Integer,
                        <ExcelArgument(Description:="Ingrese el número de DÍAS que REALMENTE labora el Trabajador(a) dentro de la Semana reducida, en modo normal y a los que se calculara proporcionalmente el Séptimo Día, por Ejemplo: 1, 2, 3, 4, 5 ó 6 (al 7 NO se le asigna ninguna proporción)")> ByVal DiasLaborables As Integer,
                        <ExcelArgument(Description:="Ingrese el número de DÍAS de DESCANSO que se otorga al Personal dentro de la Semana laboral en modo normal, para calcular la proporción del Séptimo Día, por Ejemplo: 1 o 2")> ByVal DiasDeDescansoPer As Double,
                        <ExcelArgument(Description:="Ingrese el Monto del Salario Diario base que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para el esta prestación")> ByVal SalarioDiario As Double,
                        <ExcelArgument(Description:="Ingrese el Factor de Integración deseado (A la fecha actual ó a la fecha de Calculo) para efectuar el calculo que le sea aplicable")> ByVal FactorDeInt As Double,
                        <ExcelArgument(Description:="Indique el monto que corresponde al Salario Mínimo General del área a la que pertenece el Trabajador(a), pero considere que ESTE, debe corresponder al mismo Factor de Integración de cálculo (a la FECHA ACTUAL ó la Fecha deseada)")> ByVal SalMinGenArea As Double,
                        <ExcelArgument(Description:="En caso de existir y de ser procedentes; ingrese aquí el Monto total de Otros Ingresos diarios, que de carácter fijo tenga el Trabajador(a), SOLO LOS DE CUANTÍA CONOCIDA, NO SON los de tipo variable")> ByVal OtrosIngresDiarios As Double,
                        <ExcelArgument(Description:="Si le es aplicable; Ingrese aquí el Monto de la parte proporcional DIARIA, del total de los Ingresos variables, que el Trabajador(a) obtuvo en el Bimestre anterior y que será la base de cálculo para el Bimestre en curso")> ByVal SalarioVariabPorDia As Double) As Double

        ' Punto de partida o Fecha cero de la reforma 
        Dim FechaRefSDI As Date = #1/31/2015#
        Dim Anio, Mes, Dia As Integer
        Dim ImporSBCSR As Double
        Dim TopeMinimo As Double

        Anio = Year(FechaDeseada)
        Mes = Month(FechaDeseada)
        Dia = VB.Day(FechaDeseada)

        ' Same cutoff as the other SBC wrappers: dates after FechaRefSDI use the minimum for zone
        ' code 1, while earlier or equal dates trust SalMinGenArea.
        If FechaDeseada > FechaRefSDI Then
            TopeMinimo = SalarioMinimoMexico(Anio, Mes, Dia, 1, 1) ' 1 para la A
        Else
            TopeMinimo = SalMinGenArea ' Debe ser el SMG del Area Geográfica que corresponda
        End If

        ' Argument order must match ElSBCSemRed exactly: date parts, Respuesta, the two day
        ' counts, then the salary figures.
        ImporSBCSR = ElSBCSemRed(Anio, Mes, Dia, Respuesta, DiasLaborables, DiasDeDescansoPer, SalarioDiario, FactorDeInt, SalMinGenArea, OtrosIngresDiarios, SalarioVariabPorDia)

        ' Any result below the floor, including zero from unexpected inputs, comes back as
        ' TopeMinimo rather than as the computed amount.
        If ImporSBCSR < TopeMinimo Then ' NO lo Dejo pasar el tope Mínimo
            SBCSemRed = TopeMinimo
        Else
            SBCSemRed = ImporSBCSR
        End If

    End Function


    ''' <summary>
    ''' Reduced-shift variant across payroll periods: the period type (1 to 5), shift type (1 to 3),
    ''' period days, rest days, days and hours worked are all forwarded unchecked to ElSBCJornRed,
    ''' and the result is floored like the other SBC functions.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="SBCJornRed - El Salario Diario Integrado fijo y/ó mixto con Variables de la Jornada reducida en los diferentes Periodos Nominales del Trabajador; al que automáticamente, se ajustan la parte proporcional del Septimo Día y las Prestaciones de Ley (con el Factor de integración a Fecha actual ó a Fecha deseada), MÁS otros Ingresos y Variables por día", HelpTopic:="https://help.example/sbc-para-jornada-reducida.html")>
    Public Function SBCJornRed(<ExcelArgument(Description:="Indique la Fecha de CALCULO deseado (Formato: DD/MM/AAAA) que servirá como base especifico, para calcular el Salario Base de Cotización de Jornada reducida a UNA fecha deseada")> ByVal FechaDeseada As Date,
                        <ExcelArgument(Description:="El Resultado deseado: 1.-El Importe del SBC, 2.-Tope Mínimo de SBC, 3.-Tope Máximo de SBC")> ByVal Respuesta As Integer,
                        <ExcelArgument(Description:="Un Número en razón del Cálculo que se va a efectuar: 1.-Semanal, 2.-Decenal, 3.-Catorcenal, 4.-Quincenal, 5.-Mensual")> ByVal TipoDePagoNom As Integer,
                        <ExcelArgument(Description:="Ingrese UN número que le corresponda al Tipo de Jornada Laboral en la que normalmente trabaja el Empleado(a), por Ejemplo: 1.-Para Diurna, 2.-Nocturna ó... 3.-Para la Mixta")> ByVal TipoDeJornLab As Integer,
                        <ExcelArgument(Description:="Ingrese el número de Días del Periodo Nominal en los que normalmente se la paga al Trabajador(a), por Ejemplo: 1, 7, 10, 14, 15, 15.2083, 30 ó 30.4")> ByVal DiasDelPeriodoNom As Double,
                        <ExcelArgument(Description:="Número de días de DESCANSO laboral del Periodo de Pago NORMAL (Ejemplo): 1 o 2 para el  Periodo Semanal, 1.33 o 2.67 el Decenal, 2 o 4 el Catorcenal y Quincenal o 4 u 8 para el Mensual")> ByVal DiasDeDescansoPer As Double,
                        <ExcelArgument(Description:="Ingrese el número de DIAS que REALMENTE labora el Trabajador(a) dentro del Periodo Nominal, que se ha indicado como normal, por Ejemplo: 1, 6, 10, 14, 15, 15.2083, 30 ó 30.4")> ByVal DiasQueLabora As Double,
                        <ExcelArgument(Description:="Ingrese el número de HORAS que REALMENTE labora el Trabajador(a) dentro de la Jornada diaria laboral, que se ha indicado como normal, por Ejemplo: 1, 2, 3, 4, 5, 6, 7.5 u 8")> ByVal HorasQueLabora As Double,
                        <ExcelArgument(Description:="Ingrese el Monto del Salario Diario base que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para el esta prestación")> ByVal SalarioDiario As Double,
                        <ExcelArgument(Description:="Ingrese el Factor de Integración deseado (A la fecha actual ó a la fecha de Calculo) para efectuar el calculo que le sea aplicable")> ByVal FactorDeInt As Double,
                        <ExcelArgument(Description:="Indique el monto que corresponde al Salario Mínimo General del área a la que pertenece el Trabajador(a), pero considere que ESTE, debe corresponder al mismo Factor de Integración de cálculo (a la FECHA ACTUAL ó la Fecha deseada)")> ByVal SalMinGenArea As Double,
                        <ExcelArgument(Description:="En caso de existir y de ser procedentes; ingrese aquí el Monto total de Otros Ingresos diarios, que de carácter fijo tenga el Trabajador(a), SOLO LOS DE CUANTÍA CONOCIDA, NO SON los de tipo variable")> ByVal OtrosIngresDiarios As Double,
                        <ExcelArgument(Description:="Si le es aplicable; Ingrese aquí el Monto de la parte proporcional DIARIA, del total de los Ingresos variables, que el Trabajador(a) obtuvo en el Bimestre anterior y que será la base de cálculo para el Bimestre en curso")> ByVal SalarioVariabPorDia As Double) As Double

        ' Esta petición de Id y Búsqueda de procedencia por Usuario (No AName), Esta debajo de la Función y/ó Macro particular y/ó específico.
        ValidaUsuario()

        ' Punto de partida o Fecha cero de la reforma 
        Dim FechaRefSDI As Date = #1/31/2015#
        Dim Anio, Mes, Dia As Integer
        Dim ImporSBCJR As Double
        Dim TopeMinimo As Double

        Anio = Year(FechaDeseada)
        Mes = Month(FechaDeseada)
        Dia = VB.Day(FechaDeseada)

        ' A FechaDeseada on or before FechaRefSDI makes the caller-supplied SalMinGenArea the
        ' floor; any later date uses the lookup for zone code 1.
        If FechaDeseada > FechaRefSDI Then
            TopeMinimo = SalarioMinimoMexico(Anio, Mes, Dia, 1, 1) ' 1 para la A
        Else
            TopeMinimo = SalMinGenArea ' Debe ser el SMG del Area Geográfica que corresponda
        End If

        ' Seven consecutive Double arguments follow the two type codes; the compiler cannot catch
        ' two of them being swapped, so keep this order in step with ElSBCJornRed's signature.
        ImporSBCJR = ElSBCJornRed(Anio, Mes, Dia, Respuesta, TipoDePagoNom, TipoDeJornLab, DiasDelPeriodoNom, DiasDeDescansoPer,
                                   DiasQueLabora, HorasQueLabora, SalarioDiario, FactorDeInt, SalMinGenArea, OtrosIngresDiarios, SalarioVariabPorDia)

        ' Even a result below the floor for Respuesta 2 or 3 is replaced by TopeMinimo.
        If ImporSBCJR < TopeMinimo Then ' NO lo Dejo pasar el tope Mínimo
            SBCJornRed = TopeMinimo
        Else
            SBCJornRed = ImporSBCJR
        End If

    End Function


    ''' <summary>
    ''' Returns the employer's IMSS plus INFONAVIT quotas for a period; when the worker is at the
    ''' minimum wage, the worker's quotas are added on top, so the result then carries both shares.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Calcula la cuota Nominal a Provisionar (parte Patronal) a pagar al IMSS é INFONAVIT; Es el TOTAL de las Cuotas a su Cargo, en UN Periodo NOMINAL determinado y/ó Periodo especifico Aplicable", HelpTopic:="https://help.example/cuotas-totales-al-imss-e-infonavit-parte-patronal.html")>
    Public Function CuotasImssInfonPat(
                                <ExcelArgument(Description:="Monto del Salario Diario base que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para esta prestación (Art. 36 de la LSS)")> ByVal SalarioDiario As Double,
                                <ExcelArgument(Description:="Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene")> ByVal FechaDeseada As Date,
                                <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas del IMSS del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasPeriodoIMSS As Double,
                                <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas del INFONAVIT del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasPeriodoINFONAVIT As Double,
                                <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
                                <ExcelArgument(Description:="Ingrese ó indique el valor de la Prima de Riesgo de Trabajo (PRT) asignada al Patrón. (Recuerde que es opcional al Ejercicio ó Año; SOLO debe ingresar o integrar, el que corresponda a Ejercicios específicos)")> ByVal PrimaDeRiesgoDeTrab As Double,
                                <ExcelArgument(Description:="Zona HISTORICA a considerar, para buscar el Salario Minimo General de la Zona y/o de la UMA que corresponda, para poder hacer al cálculo (""A, B o C"" la que se tenia antes de Homologarlas en 2012)")> ByVal ZonaDeSMG As String,
                                <ExcelArgument(Description:="Ingrese ó indique la UBICACIÓN o Zona de Trabajo: ""Resto del País"" o ""Frontera Norte"", para calcular y/o elegir  el Salario Mínimo General de Zona (SMG) que aplica al cálculo de las Cuotas Obrero-Patronales correspondientes")> ByVal Localidad As String) As Double


        ' ZonaCta stays 0 when ZonaDeSMG is not one of A, B or C in either case, and that 0 is
        ' what the minimum-wage lookups then receive.
        Dim Anio, Mes, Dia, ZonaCta As Integer

        ' The worker-side totals are filled only in the minimum-wage branch; elsewhere they keep
        ' their default of 0 and are not used.
        Dim ImssObreroNom, InfonObreroNom, TotalObreroNom As Double
        Dim ImssPatronNom, InfonPatronNom, TotalPatronNom As Double

        Dim SalarioDiarioCot, SalarioMinimoFin As Double

        ' SalDiarCtr keeps the salary exactly as entered, before the corrections below change
        ' SalarioDiario, so the branch test can still see the original input.
        Dim SalDiarCtr As Double = SalarioDiario
        Anio = Year(FechaDeseada)
        Mes = Month(FechaDeseada)
        Dia = VB.Day(FechaDeseada)

        ' Matching is by exact comparison with upper and lower case letters; a value with spaces,
        ' such as "A ", or an empty string selects no zone.
        If ZonaDeSMG = "A" Or ZonaDeSMG = "a" Then ' Hay Hay q tener cuidado por la Zona HISTORICA q se elige
            ZonaCta = 1
        ElseIf ZonaDeSMG = "B" Or ZonaDeSMG = "b" Then
            ZonaCta = 2
        ElseIf ZonaDeSMG = "C" Or ZonaDeSMG = "c" Then
            ZonaCta = 3
        End If

        ' Hay q seleccionar el Salario Mínimo General (SMG) que le corresponde al Trabajador(a)
        If Localidad = "Resto del País" Or Localidad = "Resto del Pais" Or Localidad = "RESTO DEL PAÍS" Or Localidad = "RESTO DEL PAIS" Then
            ' Localidad must equal one of these spellings exactly; anything else, including
            ' lowercase text, leaves SalarioMinimoFin at 0, which turns the floors below into
            ' no-ops and makes the branch tests compare against 0.
            SalarioMinimoFin = SalarioMinimoMexico(Anio, Mes, Dia, ZonaCta, 1)

        ElseIf Localidad = "Frontera Norte" Or Localidad = "FRONTERA NORTE" Then
            ' The border lookup accepts only the two spellings on this line, one in title case and
            ' one in upper case; the zone code is passed the same way as for the rest of the
            ' country.
            SalarioMinimoFin = SalarioMinimoFrontera(Anio, Mes, Dia, ZonaCta, 1)
        End If


#Region "Bloque de Validacion"


        ' Borra y/ó no permite ingresar conceptos con montos NEGATIVOS: Ejemplo: FALTAS
        If DiasPeriodoIMSS < 0 Or DiasPeriodoIMSS > 366 Then DiasPeriodoIMSS = 0
        ' Out-of-range day counts are reset to 0, not clipped: 400 becomes 0, and so does -3.
        ' Downstream routines then receive zero days.
        If DiasPeriodoINFONAVIT < 0 Or DiasPeriodoINFONAVIT > 366 Then DiasPeriodoINFONAVIT = 0


        ' Bloque que hace de "Autocorrector", en cualquier Fecha y en cualquier caso 
        If SalarioDiario <= SalBasCotiz Then SalarioDiario = SalBasCotiz
        ' The previous line has already raised SalarioDiario to at least SalBasCotiz. Example with
        ' minimum 250: salary 200 and SBC 210 becomes 210, then 250, and SBC also becomes 250.
        If SalarioDiario < SalarioMinimoFin Then SalarioDiario = SalarioMinimoFin
        If SalBasCotiz < SalarioMinimoFin Then SalBasCotiz = SalarioMinimoFin

        ' Rounding to two decimals lets an input carrying extra decimals compare equal to
        ' SalarioMinimoFin; Math.Round with a digits argument rounds midpoints to even.
        SalarioDiarioCot = System.Math.Round(SalarioDiario, 2)


        ' Utiliza el SBC Para pagos por TODO el Periodo
        If SalDiarCtr = SalarioMinimoFin Or SalarioDiarioCot = SalarioMinimoFin Or SalarioMinimoFin = SalBasCotiz Then 'Zona A de salario Mínimo, aunque NO lo reciba el trabajador

            ' We reach here when the original salary, the rounded salary or the corrected SBC
            ' equals the minimum. Because SBC is floored above, an incoming SBC of 240 with a
            ' minimum of 250 becomes 250 and lands in this branch.
            If Not DiasPeriodoIMSS = DiasPeriodoINFONAVIT Then ' Desface de cuotas a cobrar entre la Parte obrera y la Patronal

                ' When the IMSS and INFONAVIT day counts differ, each worker quota is computed
                ' separately with its own day count, since one combined call could take only one
                ' of them.
                ImssObreroNom = CuotaImssObr(Anio, Mes, Dia, DiasPeriodoIMSS, SalBasCotiz, SalarioMinimoFin)
                InfonObreroNom = CuotaInfonObr(DiasPeriodoINFONAVIT, SalBasCotiz, SalarioMinimoFin)
                TotalObreroNom = ImssObreroNom + InfonObreroNom

                ' CuotasInfonPat takes only year and month, with SBC before the day count, which
                ' is a different parameter order from CuotasImssPat; keep each call matched to its
                ' own signature.
                ImssPatronNom = CuotasImssPat(Anio, Mes, Dia, DiasPeriodoIMSS, SalBasCotiz, PrimaDeRiesgoDeTrab, SalarioMinimoFin)
                InfonPatronNom = CuotasInfonPat(Anio, Mes, SalBasCotiz, DiasPeriodoINFONAVIT, SalarioMinimoFin)
                TotalPatronNom = ImssPatronNom + InfonPatronNom

                ' Worker plus employer totals: in this branch the returned amount includes the
                ' worker's share.
                CuotasImssInfonPat = TotalObreroNom + TotalPatronNom

            Else ' Coinciden las cuotas en ambas partes pero el comportamiento Patronal en la funcion de INFONAVIT, aunque lo haga NO lo aplica con Flexibilidad

                ' The counts are equal here, so the combined routines can take either count; the
                ' worker call uses the IMSS count and the employer call the INFONAVIT count.
                TotalObreroNom = CuotaImssInfonObr(Anio, Mes, Dia, DiasPeriodoIMSS, SalBasCotiz, SalarioMinimoFin)
                TotalPatronNom = CuotaImssInfonPat(Anio, Mes, Dia, DiasPeriodoINFONAVIT, SalBasCotiz, PrimaDeRiesgoDeTrab, SalarioMinimoFin)

                CuotasImssInfonPat = TotalObreroNom + TotalPatronNom
            End If


        Else ' Utiliza el SDI para pagos por Periodos $$$ Utiliza la Fecha NORMAL en toda la Estructura de TELRARA

            ' Above-minimum branch: only employer quotas are returned, split by component when the
            ' day counts differ.
            If Not DiasPeriodoIMSS = DiasPeriodoINFONAVIT Then ' Desface de cuotas a cobrar entre la Parte obrera y la Patronal

                ' Uses the same corrected SalBasCotiz and minimum as the other branch; at this
                ' point SalBasCotiz is above SalarioMinimoFin.
                ImssPatronNom = CuotasImssPat(Anio, Mes, Dia, DiasPeriodoIMSS, SalBasCotiz, PrimaDeRiesgoDeTrab, SalarioMinimoFin)
                InfonPatronNom = CuotasInfonPat(Anio, Mes, SalBasCotiz, DiasPeriodoINFONAVIT, SalarioMinimoFin)

                ' The worker's share is not added here, unlike the minimum-wage branch.
                CuotasImssInfonPat = ImssPatronNom + InfonPatronNom

            Else ' Coinciden las cuotas en ambas partes pero el comportamiento Patronal en la funcion de INFONAVIT, aunque lo haga NO lo aplica con Flexibilidad

                ' With equal day counts a single combined employer call covers both IMSS and
                ' INFONAVIT.
                CuotasImssInfonPat = CuotaImssInfonPat(Anio, Mes, Dia, DiasPeriodoINFONAVIT, SalBasCotiz, PrimaDeRiesgoDeTrab, SalarioMinimoFin)

            End If

        End If

#End Region


    End Function


    ''' <summary>
    ''' Modalidad 40 quotas for a whole number of days: the day count is bounded, and
    ''' RespuestaEsperada picks what CalculaCuotaMod40 returns (0 the UMA used, 1 the employer part,
    ''' 2 the worker part, 3 both).
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Calcula las cuotas por pagar en la Modalidad 40 del IMSS; por Día y/o por cualquier Periodos de DÍAS ENTEROS de hasta 366 días, por el TOTAL de la parte Patronal, de la parte Obrera y/o de AMBAS PARTES, en acuerdo con la RESPUESTA ESPERADA o especifica", HelpTopic:="https://help.example/calcular-cuota-modalidad-40.html")>
    Public Function CalcularCuotaMod40(<ExcelArgument(Description:="Ingrese la FECHA de cálculo en Formato: DD/MM/AAA (de 2016 al Año en CURSO es CALCULO REAL y/o Hasta el 2030 es calculo SIMULADO), se utiliza la UMA REAL y/o SIMULADA que corresponda")> ByVal FechaDeseada As Date,
                                       <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas por pagar en La Modalidad 40 del IMSS ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasPeriodoMod40 As Integer,
                                       <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
                                       <ExcelArgument(Description:="Indique el Salario Mínimo General del área a la que pertenece el Trabajador(a), considere que debe corresponder a la misma ubicación que utiliza para cotizar")> ByVal SalMinGenArea As Double,
                                       <ExcelArgument(Description:="Ingrese o indique la Respuesta esperada del Calculo (en modo numérico); el Num. 0 - Para la UMA utilizada, Num. 1 - La Parte Patronal, Num. 2 - La Parte Obrera, Num. 3 - Ambas Partes")> ByVal RespuestaEsperada As Integer) As Double

        Dim Anio, Mes, Dia As Integer

        Anio = Year(FechaDeseada)
        Mes = Month(FechaDeseada)
        Dia = VB.Day(FechaDeseada)

        ' Out-of-range values become 0 rather than being clipped: 367 becomes 0, and so does -1.
        If DiasPeriodoMod40 < 0 Or DiasPeriodoMod40 > 366 Then DiasPeriodoMod40 = 0
        ' The four branches differ only in the code literal passed to CalculaCuotaMod40, which
        ' always matches RespuestaEsperada; a new answer code needs a new branch here, or it falls
        ' to 0.
        If RespuestaEsperada = 0 Then ' UMA utilizada
            CalcularCuotaMod40 = CalculaCuotaMod40(Anio, Mes, Dia, 0, DiasPeriodoMod40, SalBasCotiz, SalMinGenArea)
        ElseIf RespuestaEsperada = 1 Then ' Parte Patronal
            CalcularCuotaMod40 = CalculaCuotaMod40(Anio, Mes, Dia, 1, DiasPeriodoMod40, SalBasCotiz, SalMinGenArea)
        ElseIf RespuestaEsperada = 2 Then ' Parte Obrera
            CalcularCuotaMod40 = CalculaCuotaMod40(Anio, Mes, Dia, 2, DiasPeriodoMod40, SalBasCotiz, SalMinGenArea)
        ElseIf RespuestaEsperada = 3 Then ' Ambas partes
            CalcularCuotaMod40 = CalculaCuotaMod40(Anio, Mes, Dia, 3, DiasPeriodoMod40, SalBasCotiz, SalMinGenArea)
        Else
            ' Any unrecognized RespuestaEsperada returns 0 without calling the calculator.
            CalcularCuotaMod40 = 0
        End If

    End Function

#End Region

#End Region

End Module
