' Provides Excel worksheet functions, registered through Excel-DNA attributes, for Mexican payroll
' work: seven adjusted ISR tariff lookups, a reduced-week absence count, a new SBC from variable
' income, savings fund amounts, the daily nominal wage, nominal pay for a period and the year-end
' bonus. Every function is a thin front end that screens or reshapes its worksheet arguments and
' returns, unchanged, the result of a helper with a near-identical name. The tariff wrappers raise
' the taxable income by one cent before the lookup. The wage and pay functions choose between
' helpers whose names end in 40 or 48, based on the pair of normal period days and rest days.
' Aguinaldo derives the exercise year and either a zone minimum wage or a UMA value from a single
' date, and three entry points call LasUtilerias.ValidaUsuario before computing, with no state
' kept between calls.
Option Explicit On
Option Strict On

Imports ExcelDna.Integration

Partial Public Module InterfasesCpp

#Region "BUSCADOR DE TARIFAS DEL ISR, AJUSTADAS"

#Region " TARIFA DIARIA AJUSTADA"
    ''' <summary>
    ''' Daily-tariff wrapper: the Excel argument order (Ejercicio, Respuesta, PercGrav, Dias) is
    ''' passed unchanged to TarifDiariaAj, so adding or reordering parameters here must match that
    ''' helper's signature.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Buscadores", HelpTopic:="https://ayuda.example/buscar-tarifas-en-periodo-diaria-ajustada.html",
    Description:="Localiza datos específicos de la Tarifa Diaria, para cálculos del ISR (Impuesto Sobre La Renta) en modo de ajuste automático, para los " _
    & "Ejercicios del 2008 al Año en CURSO o Actual")>
    Public Function TarifaDiariaAj(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó señale" _
    & " la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer, <ExcelArgument(Description:="Número de respuesta, en razón del DATO " _
    & "esperado: 1.-Para el Límite inferior, 2.-La cuota fija, 3.-Para el Porcentaje sobre el excedente al Límite inferior y 4.-Para el Límite superior")> _
    ByVal Respuesta As Integer, <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale" _
    & " la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double, <ExcelArgument(Description:="Indique el Periodo en días de cálculo (1 - 366)," _
    & " que desea ajustar a cada uno de los datos integrados en la Tarifa solicitada")> ByVal Dias As Double) As Double

        ' One-cent shift applied to every adjusted tariff lookup in this region; the seven
        ' wrappers all hard-code the same 0.01 rather than sharing a constant, so a change has to
        ' be repeated in each.
        Dim mAjuste As Double = 0.01
        ' PercGrav is ByVal, so this changes only the local copy: the worksheet cell keeps its
        ' value, and the helper receives, for example, 5000.01 when the cell holds 5000.
        PercGrav += mAjuste

        ' The result is whatever TarifDiariaAj returns for the field chosen by Respuesta; nothing
        ' here checks that Respuesta is 1 to 4 or that Dias lies in the described range.
        TarifaDiariaAj = TarifDiariaAj(Ejercicio, Respuesta, PercGrav, Dias)

    End Function
#End Region

#Region " TARIFA SEMANAL AJUSTADA"
    ''' <summary>
    ''' Same pattern as the daily wrapper; only the helper called (TarifSemanalAj) and the period
    ''' range in the Dias description differ.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Buscadores", HelpTopic:="https://ayuda.example/buscar-tarifas-en-periodo-semanal-ajustada.html",
    Description:="Localiza datos específicos de la Tarifa Semanal, para cálculos del ISR (Impuesto Sobre La Renta) en modo de ajuste automático, para los Ejercicios" _
    & " del 2008 al Año en CURSO o Actual")>
    Public Function TarifaSemanalAj(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó" _
    & " señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer, <ExcelArgument(Description:="Número de respuesta, en razón " _
    & "del DATO esperado: 1.-Para el Límite inferior, 2.-La cuota fija, 3.-Para el Porcentaje sobre el excedente al Límite inferior y 4.-Para el Límite superior")> _
    ByVal Respuesta As Integer, <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale" _
    & " la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double, <ExcelArgument(Description:="Indique el Periodo en días de cálculo" _
    & " (1 - 7), que desea ajustar a cada uno de los datos integrados en la Tarifa solicitada")> ByVal Dias As Double) As Double

        Dim mAjuste As Double = 0.01
        ' Shifts the local copy only; a taxable income of 1200 reaches the weekly lookup as
        ' 1200.01.
        PercGrav += mAjuste

        ' Ejercicio is an Integer, so Excel coerces a year typed with decimals before this call,
        ' and the helper sees the shifted income.
        TarifaSemanalAj = TarifSemanalAj(Ejercicio, Respuesta, PercGrav, Dias)

    End Function
#End Region

#Region " TARIFA DECENAL AJUSTADA"
    ''' <summary>
    ''' Ten-day tariff wrapper, identical in flow to the others apart from calling TarifDecenalAj.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Buscadores", HelpTopic:="https://ayuda.example/buscar-tarifas-en-periodo-decenal-ajustada.html",
    Description:="Localiza datos específicos de la Tarifa Decenal, para cálculos del ISR (Impuesto Sobre La Renta) en modo de ajuste automático, para los Ejercicios" _
    & " del 2008 al Año en CURSO o Actual")>
    Public Function TarifaDecenalAj(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó " _
    & "señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer, <ExcelArgument(Description:="Número de respuesta, en razón " _
    & "del DATO esperado: 1.-Para el Límite inferior, 2.-La cuota fija, 3.-Para el Porcentaje sobre el excedente al Límite inferior y 4.-Para el Límite superior")> _
    ByVal Respuesta As Integer, <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale" _
    & " la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double, <ExcelArgument(Description:="Indique el Periodo en días de cálculo" _
    & " (1 - 10), que desea ajustar a cada uno de los datos integrados en la Tarifa solicitada")> ByVal Dias As Double) As Double

        Dim mAjuste As Double = 0.01
        ' Same one-cent raise as the other tariff wrappers, so results stay consistent across
        ' period types.
        PercGrav += mAjuste

        TarifaDecenalAj = TarifDecenalAj(Ejercicio, Respuesta, PercGrav, Dias)

    End Function
#End Region

#Region " TARIFA CATORCENAL AJUSTADA"
    ''' <summary>
    ''' Fourteen-day tariff wrapper; the shifted income and the remaining arguments pass straight to
    ''' TarifCatorcenalAj.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Buscadores", HelpTopic:="https://ayuda.example/buscar-tarifas-en-periodo-catorcenal-ajustada.html",
    Description:="Localiza datos específicos de la Tarifa Catorcenal, para cálculos del ISR (Impuesto Sobre La Renta) en modo de ajuste automático, para los Ejercicios" _
    & " del 2008 al Año en CURSO o Actual")>
    Public Function TarifaCatorcenalAj(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó" _
    & " señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer, <ExcelArgument(Description:="Número de respuesta, en razón" _
    & " del DATO esperado: 1.-Para el Límite inferior, 2.-La cuota fija, 3.-Para el Porcentaje sobre el excedente al Límite inferior y 4.-Para el Límite superior")> _
    ByVal Respuesta As Integer, <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale" _
    & " la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double, <ExcelArgument(Description:="Indique el Periodo en días de cálculo" _
    & " (1 - 14), que desea ajustar a cada uno de los datos integrados en la Tarifa solicitada")> ByVal Dias As Double) As Double

        Dim mAjuste As Double = 0.01
        ' A value sitting exactly on a tariff boundary, such as 7000, reaches the helper as
        ' 7000.01.
        PercGrav += mAjuste

        TarifaCatorcenalAj = TarifCatorcenalAj(Ejercicio, Respuesta, PercGrav, Dias)

    End Function
#End Region

#Region " TARIFA QUINCENAL AJUSTADA"
    ''' <summary>
    ''' Fortnightly tariff wrapper; Dias is a Double because the described range ends at a
    ''' fractional 15.2083 days.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Buscadores", HelpTopic:="https://ayuda.example/buscar-tarifas-en-periodo-quincenal-ajustada.html",
    Description:="Localiza datos específicos de la Tarifa Quincenal, para cálculos del ISR (Impuesto Sobre La Renta) en modo de ajuste automático, para los Ejercicios" _
    & " del 2008 al Año en CURSO o Actual")>
    Public Function TarifaQuincenalAj(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente " _
    & " ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer, <ExcelArgument(Description:="Número de respuesta, en razón " _
    & "del DATO esperado: 1.-Para el Límite inferior, 2.-La cuota fija, 3.-Para el Porcentaje sobre el excedente al Límite inferior y 4.-Para el Límite superior")> _
    ByVal Respuesta As Integer, <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale" _
    & " la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double, <ExcelArgument(Description:="Indique el Periodo en días de cálculo" _
    & " (1 - 15.2083), que desea ajustar a cada uno de los datos integrados en la Tarifa solicitada")> ByVal Dias As Double) As Double

        Dim mAjuste As Double = 0.01
        ' Same one-cent raise; the caller's cell is unaffected because the parameter is passed by
        ' value.
        PercGrav += mAjuste

        TarifaQuincenalAj = TarifQuincenalAj(Ejercicio, Respuesta, PercGrav, Dias)

    End Function
#End Region

#Region " TARIFA MENSUAL AJUSTADA"
    ''' <summary>
    ''' Monthly tariff wrapper; Dias is fractional for the same reason, with the described range
    ''' ending at 30.4.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Buscadores", HelpTopic:="https://ayuda.example/buscar-tarifas-en-periodo-mensual-ajustada.html",
    Description:="Localiza datos específicos de la Tarifa Mensual, para cálculos del ISR (Impuesto Sobre La Renta) en modo de ajuste automático, para los Ejercicios" _
    & " del 2008 al Año en CURSO o Actual")>
    Public Function TarifaMensualAj(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó " _
    & "señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer, <ExcelArgument(Description:="Número de respuesta, en razón " _
    & "del DATO esperado: 1.-Para el Límite inferior, 2.-La cuota fija, 3.-Para el Porcentaje sobre el excedente al Límite inferior y 4.-Para el Límite superior")> _
    ByVal Respuesta As Integer, <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale" _
    & " la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double, <ExcelArgument(Description:="Indique el Periodo en días de cálculo" _
    & " (1 - 30.4), que desea ajustar a cada uno de los datos integrados en la Tarifa solicitada")> ByVal Dias As Double) As Double

        Dim mAjuste As Double = 0.01
        ' Same one-cent raise before the monthly lookup.
        PercGrav += mAjuste

        TarifaMensualAj = TarifMensualAj(Ejercicio, Respuesta, PercGrav, Dias)

    End Function
#End Region

#Region " TARIFA ANUAL AJUSTADA"
    ''' <summary>
    ''' Annual tariff wrapper, the last of the seven; it differs from the daily one only in the
    ''' helper it calls.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Buscadores", HelpTopic:="https://ayuda.example/buscar-tarifas-en-periodo-anual-ajustada.html",
    Description:="Localiza datos específicos de la Tarifa Anual, para cálculos del ISR (Impuesto Sobre La Renta) en modo de ajuste automático, para los Ejercicios" _
    & " del 2008 al Año en CURSO o Actual")>
    Public Function TarifaAnualAj(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó " _
    & "señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer, <ExcelArgument(Description:="Número de respuesta, en razón " _
    & "del DATO esperado: 1.-Para el Límite inferior, 2.-La cuota fija, 3.-Para el Porcentaje sobre el excedente al Límite inferior y 4.-Para el Límite superior")> _
    ByVal Respuesta As Integer, <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale" _
    & " la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double, <ExcelArgument(Description:="Indique el Periodo en días de cálculo" _
    & " (1 - 366), que desea ajustar a cada uno de los datos integrados en la Tarifa solicitada")> ByVal Dias As Double) As Double

        Dim mAjuste As Double = 0.01
        ' Same one-cent raise; for instance, 250000 is looked up as 250000.01.
        PercGrav += mAjuste

        ' Result returned as-is from TarifAnualAj, with no rounding applied here.
        TarifaAnualAj = TarifAnualAj(Ejercicio, Respuesta, PercGrav, Dias)

    End Function
#End Region

#End Region


#Region "AUSENCIAS EN SEMANAS REDUCIDAS"
    ''' <summary>
    ''' Worksheet entry for absences in a reduced week: both inputs and the result are Integers, so
    ''' fractional cells are coerced by Excel before AusenSemRed sees them.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Utilerías", HelpTopic:="https://ayuda.example/ausencias-en-semana-reducida.html",
    Description:="Son ausencias en Semana Reducida; para ajuste, de los días a Descontar ante el IMSS é INFONAVIT, a Trabajadores que NO se les Paguen " _
    & "Salarios por ausencias establecidas en el Art. 31 de la LSS y el Art. 116 Fracc. II del RLSSMACERYF (Reglamento)")>
    Public Function AusenciaEnSemRed(<ExcelArgument(Description:="Indique el número de días que el Trabajador labora normalmente en la Semana, el cálculo" _
    & " se ejecutara proporcionalmente a la Semana y los días NO laborados")> ByVal DiasLaborables As Integer, <ExcelArgument(Description:="Ingrese el número" _
    & " de días que el Trabajador(a) se ausento dentro de la Semana reducida, se calcularan los días a descontar reales")> ByVal DiasDeAusencia As Integer) _
    As Integer

        ' Runs before the calculation on every recalculation of a cell using this function; if it
        ' throws, AusenSemRed is never reached.
        LasUtilerias.ValidaUsuario()

        ' The arguments are forwarded in their declared order: normal working days first, then
        ' absent days.
        AusenciaEnSemRed = AusenSemRed(DiasLaborables, DiasDeAusencia)

    End Function
#End Region


#Region "SBC Y VARIACIONES EN LOS OBRERO-PATRONALES"

#Region "SBC POR INGRESOS VARIABLES DEL BIMESTRE"
    ''' <summary>
    ''' New SBC from the previous fixed SDI plus the bimester's variable income; unlike the savings
    ''' fund and pay functions, it makes no LasUtilerias.ValidaUsuario call before delegating.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", HelpTopic:="https://ayuda.example/sbc-mas-ingresos-variables.html",
    Description:="Calcula el Monto del NUEVO SBC a partir del SDI FIJO anterior, mas los Ingresos variables del Bimestre, separando la Parte proporcional diaria " _
    & "correspondiente")>
    Public Function SBCMasIngVar(<ExcelArgument(Description:="Un Número en razón de la Respuesta deseada: 1.- El monto del nuevo SBC, 2.- La Proporción " _
    & "diaria que se integro al anterior SDI fijo")> ByVal Respuesta As Integer, <ExcelArgument(Description:="Ingrese los Días del Bimestre en los que se " _
    & "acumularon los Ingresos variables a calcular para el nuevo SBC")> ByVal DiasDelBim As Double, <ExcelArgument(Description:="Ingrese el Monto del Salario " _
    & "Base de Cotización (SDI FIJO) que le correspondió al Trabajador(a), en el Bimestre anterior, excluyendo la proporción diaria que le fue aplicada " _
    & "a ese bimestre")> ByVal SBCFijoBimAnt As Double, <ExcelArgument(Description:="Indique el Importe acumulado de Ingresos variables del Bimestre a calcular, " _
    & "al cual se debe establecer la NUEVA proporción diaria integrable para el NUEVO SBC")> ByVal ImporteAcumBim As Double) As Double

        ' Pure pass-through; Respuesta 1 or 2 selects the output inside SBCMasIngreVar, and a zero
        ' DiasDelBim is handed to the helper unchecked.
        SBCMasIngVar = SBCMasIngreVar(Respuesta, DiasDelBim, SBCFijoBimAnt, ImporteAcumBim)

    End Function
#End Region

#End Region


#Region "FONDO DE AHORRO PERIODOS NOMINALES"
    ''' <summary>
    ''' Savings fund calculator with ten arguments; the caller must supply both the minimum wage and
    ''' the UMA values explicitly, unlike Aguinaldo, which looks its value up from a date.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Nominales", HelpTopic:="https://ayuda.example/fondo-de-ahorro.html",
    Description:="Calcula los Montos aplicables al Fondo Ahorro, en Periodos Nominales, separando las Aportaciones Obrera y Patronal, así como los que SON " _
    & "Integrables ó NO al SBC")>
    Public Function FondoDeAhorro(<ExcelArgument(Description:="Un Número en razón del Cálculo que se va a efectuar: 1.- Para el Periodo de Nomina Semanal, 2.- Para" _
    & " la Decenal, 3.- Para la Catorcenal, 4.- Para la Quincenal y 5.- Para la Mensual")> ByVal TipoPagoNom As Integer, _
    <ExcelArgument(Description:="Un Número en razón de las veces que se van a efectuar retiros del Fondo dentro del Ejercicio Anual, en acuerdo con " _
    & "los estatutos de la creación del Fondo")> ByVal RetirosAnuales As Integer, <ExcelArgument(Description:="Un Número en razón del Cálculo: 1-La Aportación" _
    & " Patronal, 2-La Aportación Obrera, 3-La parte que No Integra al SBC, 4-La parte que Integra al SBC, 5-La Aportación Gravable al ISR")> _
    ByVal Respuesta As Integer, <ExcelArgument(Description:="El valor que corresponde al Porcentaje de Aportación Obrera, que le será aplicable al Salario" _
    & " diario del Trabajador(a), en Formato decimal, por Ejemplo: 10% se ingresa como: 0.10")> ByVal PorcAportObr As Double, <ExcelArgument(Description:="El valor" _
    & " que corresponde al Porcentaje de Aportación Patronal, que le será aplicable al Salario diario del Trabajador(a), en Formato decimal, por Ejemplo:" _
    & " 10% se ingresa como: 0.10")> ByVal PorcAportPat As Double, <ExcelArgument(Description:="Ingrese el Monto del Salario Diario Nominal que le corresponda al" _
    & " Trabajado(a), que será la base de cálculo para los Montos de aportación del Periodo a calcular")> ByVal SalarioDiario As Double, <ExcelArgument(Description:="Indique" _
    & " los días del Periodo a calcular, en acuerdo con Tipo de pago que se ingreso en el Primer parámetro antes descrito (Semanal, Decenal, etc.)")> ByVal DiasDeCalculo As Double, _
    <ExcelArgument(Description:="Indique los días del Periodo Nominal que tiene el Trabajador en razón del Pago NORMAL (por Ejemplo): 7 para el  Periodo Semanal," _
    & " 10 Por el Decenal, 14, 15, 15.2083, 30 o 30.4")> ByVal DiasNormalesPorPeriodo As Double, <ExcelArgument(Description:="Ingrese el Monto del Salario Mínimo General" _
    & " del Área geográfica que le sea aplicable en función de la Fecha que se aplicara al cálculo (Es el ACTUAL en acuerdo de las Homologaciones ocurridas desde " _
    & "2012)")> ByVal SalMinGenZon As Double, <ExcelArgument(Description:="Ingrese el Monto de la Unidad de Medida y Actualización (UMA), que le sea aplicable en" _
    & " función de la Fecha que se aplicara al cálculo (2016-2025)")> ByVal ValorUMA As Double) As Double

        ' Runs before the ten-argument call, as in AusenciaEnSemRed and SueldoNominal.
        LasUtilerias.ValidaUsuario()

        ' All ten worksheet arguments go to FondoDeAhoro in their declared order, so TipoPagoNom,
        ' RetirosAnuales and Respuesta are interpreted only there.
        FondoDeAhorro = FondoDeAhoro(TipoPagoNom, RetirosAnuales, Respuesta, PorcAportObr, PorcAportPat, SalarioDiario, DiasDeCalculo, DiasNormalesPorPeriodo, SalMinGenZon, ValorUMA)

    End Function
#End Region


#Region "SALARIO DIARIO NOMINAL"
    ''' <summary>
    ''' Daily nominal wage: the pair (DiasNormalesPorPeriodo, DiasDeDescanso) chooses between
    ''' SalarioDiarNominal40 and SalarioDiarNominal48, and DiasDeDescanso itself is not forwarded to
    ''' either helper. TipoDeJornLab is declared Double even though it is documented as a 1 to 3
    ''' code.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Nominales", HelpTopic:="https://ayuda.example/salario-diario-nominal.html",
    Description:="Calcula el Monto aplicable al Salario Diario Nominal, para especificar la base de cálculo de prestaciones, considerando el tipo de Periodo " _
    & "Nominal, La jornada laboral y el Tipo de contratación")>
    Public Function SalarioDiarioNominal(<ExcelArgument(Description:="Un Número en razón del Cálculo que se va a efectuar: 1.- Para el Periodo de Nomina Semanal," _
    & " 2.- Para la Decenal, 3.- Para la Catorcenal, 4.- Para la Quincenal o 5.- Para la Mensual")> ByVal TipoPagoNom As Integer, <ExcelArgument(Description:="Un Número" _
    & " en razón del Tipo de Contratación: 1.- Para Salario Fijo, 2.- Para Salario por Semana Reducida, 3.- Para Salario por Jornada Reducida")> ByVal TipoDeSalarioNom As Integer, _
 <ExcelArgument(Description:="Un Número en razón de los Días que labora en modo normal, (Solo es necesario SI labora en Semana ó Jornada reducida)" _
    & " Si el tipo de Salario Nominal es Fijo, Ingrese el valor cero: ""0""")> ByVal DiasQueLabora As Double, <ExcelArgument(Description:="Un Número en razón de las Horas " _
    & "que labora en modo normal, (Solo es necesario SI labora en Jornada reducida) Si el tipo de Salario Nominal es Fijo ó Semana Reducida, Ingrese el valor cero: ""0""")> _
    ByVal HorasQueLabora As Double, <ExcelArgument(Description:="Ingrese el Monto del Salario Diario de base que le corresponda al Trabajador(a), en el que se basaran los" _
    & " cálculos que se van a aplicar para efectos Nominales ó de las prestaciones a calcular")> ByVal SalarioDiarioBase As Double, <ExcelArgument(Description:="Un" _
    & " Número en razón del Tipo de Jornada laboral: 1.- Para la Diurna (8 Horas), 2.- Para la Nocturna (7 Horas), 3.- Para la Mixta (7:30 Horas)")> ByVal TipoDeJornLab As Double, _
    <ExcelArgument(Description:="Indique los días del Periodo Nominal que tiene el Trabajador en razón del Pago NORMAL (por Ejemplo): 7 para el  Periodo Semanal, 10 Por el Decenal, " _
    & "14, 15, 15.2083, 30 o 30.4")> ByVal DiasNormalesPorPeriodo As Double, <ExcelArgument(Description:="Número de días de DESCANSO laboral del Periodo de Pago NORMAL (Ejemplo): 1 o 2" _
    & " para el  Periodo Semanal, 1.33 o 2.67 el Decenal, 2 o 4 el Catorcenal y Quincenal o 4 u 8 para el Mensual")> ByVal DiasDeDescanso As Double) As Double

        ' In VB, And binds tighter than Or, so each "days = x And rest = y" pair is tested as a
        ' unit; for example, 7 with 2 or 30.4 with 8 takes the 40 branch. Matching is exact Double
        ' equality, so a rest value typed as 2.666 or a period of 15.21 matches neither branch,
        ' and the function then falls through and returns 0, the default for a Double result.
        ' Every operand is evaluated because And and Or do not short-circuit.
        If DiasNormalesPorPeriodo = 7 And DiasDeDescanso = 2 Or DiasNormalesPorPeriodo = 10 And DiasDeDescanso = 2.67 Or DiasNormalesPorPeriodo = 14 And DiasDeDescanso = 4 _
            Or DiasNormalesPorPeriodo = 15 And DiasDeDescanso = 4 Or DiasNormalesPorPeriodo = 15.2083 And DiasDeDescanso = 4 Or _
            DiasNormalesPorPeriodo = 30 And DiasDeDescanso = 8 Or DiasNormalesPorPeriodo = 30.4 And DiasDeDescanso = 8 Then


            ' The arguments other than DiasDeDescanso go to the 40 helper, so the rest days only
            ' serve to pick the branch.
            SalarioDiarioNominal = SalarioDiarNominal40(TipoPagoNom, TipoDeSalarioNom, DiasQueLabora, HorasQueLabora, SalarioDiarioBase, TipoDeJornLab, DiasNormalesPorPeriodo)

        ElseIf DiasNormalesPorPeriodo = 7 And DiasDeDescanso = 1 Or DiasNormalesPorPeriodo = 10 And DiasDeDescanso = 1.33 Or DiasNormalesPorPeriodo = 14 And DiasDeDescanso = 2 _
            Or DiasNormalesPorPeriodo = 15 And DiasDeDescanso = 2 Or DiasNormalesPorPeriodo = 15.2083 And DiasDeDescanso = 2 Or _
            DiasNormalesPorPeriodo = 30 And DiasDeDescanso = 4 Or DiasNormalesPorPeriodo = 30.4 And DiasDeDescanso = 4 Then


            ' Reached for the smaller rest-day counts, for example 7 with 1, 10 with 1.33 or 30
            ' with 4; the same seven arguments go to the 48 helper.
            SalarioDiarioNominal = SalarioDiarNominal48(TipoPagoNom, TipoDeSalarioNom, DiasQueLabora, HorasQueLabora, SalarioDiarioBase, TipoDeJornLab, DiasNormalesPorPeriodo)

        End If

    End Function
#End Region

#Region "SUELDO NOMINAL"
    ''' <summary>
    ''' Nominal pay for a period. It uses the same pair test as SalarioDiarioNominal to choose
    ''' between SueldoNomin40 and SueldoNomin48, and Respuesta 1 to 5 picks the output inside the
    ''' chosen helper.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Nominales", HelpTopic:="https://ayuda.example/sueldo-nominal.html",
    Description:="Calcula el Monto a pagar por concepto Sueldo Nominal de un Periodo determinado, sobre la base del Tipo de pago, Salario Diario  Nominal y " _
    & "los Días del Periodo de cálculo")>
    Public Function SueldoNominal(<ExcelArgument(Description:="Un Número en razón del Cálculo que se va a efectuar: 1.- Para el Periodo de Nomina Semanal, 2.- Para" _
    & " la Decenal, 3.- Para la Catorcenal, 4.- Para la Quincenal o 5.- Para la Mensual")> ByVal TipoPagoNom As Integer, <ExcelArgument(Description:="Un Número de Respuesta" _
    & " deseado: 1.- Para el pago Nominal, 2.- El Pago proporcional de Descanso, 3.- El pago total Periodo, 4.- La proporción del o de los Días de Descanso o 5.- Los Días " _
    & "totales pagados del Periodo")> ByVal Respuesta As Integer, <ExcelArgument(Description:="Ingrese el Monto del Salario Diario de base o Nominal que le corresponda al" _
    & " Trabajador(a), en el que se basaran los cálculos que se van a aplicar para calcular el Sueldo Nominal del Periodo")> ByVal SalarioDiario As Double, <ExcelArgument(Description:="Indicar" _
    & " días laborados REALES del Periodo en base al Pago calculado PROPORCIONALMENTE (Ejemplo): 1 a 6 para el Periodo Semanal, 1.66 a 8.66 Por el Decenal, 1 a 12 (Catorcenal)," _
    & " 1 a 13.2083 (Quincenal) o 1 a 26.4 (Mensual)")> ByVal DiasDeCalculo As Double, <ExcelArgument(Description:="Indique los días del Periodo Nominal que tiene el" _
    & " Trabajador en razón del Pago NORMAL (por Ejemplo): 7 para el  Periodo Semanal, 10 Por el Decenal, 14, 15, 15.2083, 30 o 30.4")> ByVal DiasNormalesPorPeriodo As Double, _
    <ExcelArgument(Description:="Un Número de los días de DESCANSO laboral que integran el Periodo de Pago NORMAL (Ejemplo): 1 o 2 para el  Periodo Semanal, 1.33 o" _
    & " 2.67  el Decenal, 2 o 4 el Catorcenal y Quincenal o 4 u 8 para el Mensual")> ByVal DiasDeDescanso As Double) As Double

        ' Runs before the branch test, so it also runs for input pairs that end up matching
        ' neither branch.
        LasUtilerias.ValidaUsuario()

        ' Same exact-equality pair table as SalarioDiarioNominal: 14 with 4 or 15.2083 with 4
        ' selects the 40 helper, and any unlisted pair returns 0. Both tables must be kept in step
        ' when a new period type is added.
        If DiasNormalesPorPeriodo = 7 And DiasDeDescanso = 2 Or DiasNormalesPorPeriodo = 10 And DiasDeDescanso = 2.67 Or DiasNormalesPorPeriodo = 14 And DiasDeDescanso = 4 _
            Or DiasNormalesPorPeriodo = 15 And DiasDeDescanso = 4 Or DiasNormalesPorPeriodo = 15.2083 And DiasDeDescanso = 4 Or _
            DiasNormalesPorPeriodo = 30 And DiasDeDescanso = 8 Or DiasNormalesPorPeriodo = 30.4 And DiasDeDescanso = 8 Then


            ' DiasDeDescanso is not passed on; DiasDeCalculo is forwarded as entered, with no
            ' check against the described proportional ranges.
            SueldoNominal = SueldoNomin40(TipoPagoNom, Respuesta, SalarioDiario, DiasDeCalculo, DiasNormalesPorPeriodo)

        ElseIf DiasNormalesPorPeriodo = 7 And DiasDeDescanso = 1 Or DiasNormalesPorPeriodo = 10 And DiasDeDescanso = 1.33 Or DiasNormalesPorPeriodo = 14 And DiasDeDescanso = 2 _
            Or DiasNormalesPorPeriodo = 15 And DiasDeDescanso = 2 Or DiasNormalesPorPeriodo = 15.2083 And DiasDeDescanso = 2 Or _
            DiasNormalesPorPeriodo = 30 And DiasDeDescanso = 4 Or DiasNormalesPorPeriodo = 30.4 And DiasDeDescanso = 4 Then


            ' Reached for, for example, 14 with 2 or 30.4 with 4; the argument list is the same as
            ' for the 40 helper.
            SueldoNominal = SueldoNomin48(TipoPagoNom, Respuesta, SalarioDiario, DiasDeCalculo, DiasNormalesPorPeriodo)

        End If

    End Function
#End Region


#Region "AGUINALDO (Vigente 2020)"
    ''' <summary>
    ''' Year-end bonus. One date selects both the exercise year and the wage base used for the
    ''' exempt part, either the zone minimum wage or the UMA, before the helper computes the amount
    ''' chosen by Respuesta.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Nominales", HelpTopic:="https://ayuda.example/aguinaldo.html",
    Description:="Calcula el Monto a pagar por concepto Aguinaldo (Gratificación anual), separando el Importe a Pagar, la Parte exenta y la gravable")>
    Public Function Aguinaldo(<ExcelArgument(Description:="Ingrese la Fecha que desea calcular, para utilizar el SMGZ o la UMA correspondiente a la Parte exenta" _
    & " ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal FechaDeseada As Date, <ExcelArgument(Description:="Ingrese la Zona Geográfica HISTORICA que" _
    & " TENIA antes de las Homologaciones del Salario Mínimo General, solo considere valores Alfabeticos como: ""A"", ""B"" ó ""C"" (sin Comillas)")> ByVal ZonaDelSalarioMinimo As String, _
    <ExcelArgument(Description:="Un Número en razón del RESULTADO a obtener por el Cálculo que se va a efectuar: 1.- Para el Importe a pagar, 2.- Para el monto exento, 3.-" _
    & " Para la parte gravable")> ByVal Respuesta As Integer, <ExcelArgument(Description:="Un Número en razón de los Días laborados y/ó acumulados en el Ejercicio a calcular," _
    & " por el Trabajador(a)")> ByVal DiasLabTotales As Integer, <ExcelArgument(Description:="Ingrese el Monto del Salario Diario de base o Nominal que le corresponda al Trabajador(a)," _
    & " en el que se basaran los cálculos que se van a aplicar para calcular esta prestación")> ByVal SalarioDiario As Double, <ExcelArgument(Description:="Ingrese el número de Días " _
    & "que opcionalmente se otorgan como Aguinaldo, solo considere; que el cálculo SIEMPRE va a sustituir este valor, SOLO si es superior a los Días de la prestación de Ley")> _
    ByVal DiasDeAguinOpcion As Double) As Double

        ' Derived from FechaDeseada below and passed to Aguinald as its first argument.
        Dim Ejercicio As Integer
        ' Cutoff that decides which wage base applies.
        Dim FechaTope As Date
        ' Filled by exactly one of the two branches below.
        Dim SalMinGenZon As Double

        ' Only the calendar year of the date is kept, so any date within year Y gives Ejercicio =
        ' Y.
        Ejercicio = Year(FechaDeseada)
        ' Date literal in VB month/day/year form, compared against FechaDeseada below.
        FechaTope = #1/31/2015#

        ' The comparison uses the full Date value, so a FechaDeseada on the cutoff day that
        ' carries a time after midnight is later than FechaTope and takes the UMA branch.
        If FechaDeseada <= FechaTope Then
            ' ZonaDelSalarioMinimo is used only on this branch; dates after the cutoff ignore it.
            SalMinGenZon = SalarioMinimoPais(FechaDeseada, ZonaDelSalarioMinimo, 1)

        Else
            ' The zone argument is not needed here, so any zone text works for later dates.
            SalMinGenZon = UMA(FechaDeseada, 1)

        End If

        ' SalMinGenZon holds either the zone minimum wage or the UMA, depending on the branch
        ' taken above. Aguinald receives whichever one applied.
        Return Aguinald(Ejercicio, Respuesta, DiasLabTotales, SalarioDiario, DiasDeAguinOpcion, SalMinGenZon)

    End Function
#End Region

End Module
