' Exposes payroll, employer-contribution, pension and inflation-update calculations as Excel
' worksheet functions through Excel-DNA attributes. Each public function is a thin wrapper: it
' passes its arguments to a helper with a similar, shorter name and returns that helper's Double
' unchanged. Where a helper works on year, month and day integers, the wrapper breaks the incoming
' Date into those parts first. Integer selectors such as Respuesta or RespuestaEsp are passed
' through untouched, so the helpers decide which figure is returned and whether a value is in
' range. The only extra logic here is year clamping in ActualizacionInflacionaria and one
' ValidaUsuario call.
#Region "Librerías usadas"
Imports ExcelDna.Integration
#End Region

Partial Public Module InterfasesCpp

#Region "Nominales TELRARA"

#Region "Factores de Días"
    ''' <summary>
    ''' Excel-DNA uses Category to group this function in Excel's Insert Function dialog, and shows
    ''' the Description texts as help there. The numeric codes those texts document (1, 2 or 3 for
    ''' 28, 30 or 30.4 days; 4 or 8 rest days; 1 for worked days or 2 for absences) are read only by
    ''' the helper. If a code changes, the helper and this text have to change together.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Nominales",
    Description:="Calcula el Factor para Días LABORADOS y/o AUSENCIAS que, se integran a la parte proporcional de los Días de DESCANSO, correspondientes al Periodo de Pago o AJUSTE Nominal MENSUAL",
    HelpTopic:="https://ayuda.example/factor-por-dias-laborados-mensual.html")>
    Public Function FactorPorDiasLaboradosMensual(
     <ExcelArgument(Description:="Un Número en razón de los Días DEL PERIODO; que corresponde al pago y/o AJUSTE NOMINAL MENSUAL: 1.- Para 28 Días, 2.- Para 30 Días o 3.- Para 30.4 Días")> ByVal DiasDelPeriodo As Integer,
     <ExcelArgument(Description:="Ingresa un Número UNO; si deseas hacer un Calculo para AJUSTE DECENAL de hasta 30 días en modo Mensual, en caso contrario, ingresa un CERO, para hacer el calculo NORMAL para Ajuste Quincenal o Mensual de HASTA 30 días")> ByVal QuieroAjusteDecenal As Integer,
     <ExcelArgument(Description:="Un Número en razón de los Días LABORADOS REALES, que corresponden a las veces en que FÍSICAMENTE fueron laborados en el Periodo de pago y/o AJUSTE MENSUAL")> ByVal DiasLaborados As Integer,
     <ExcelArgument(Description:="Un Número en razón del FACTOR que corresponde a la PROPORCION de los días de Cálculo deseada: 4.- Si solo tiene CUATRO DÍAS de Descanso (48 Horas Semanales) u 8.- Si tiene OCHO DÍAS de Descanso (40 Horas Semanales) dentro del Periodo MENSUAL")> ByVal DiasDeDescanso As Integer,
     <ExcelArgument(Description:="Un Número en razón de la respuesta deseada para el Cálculo: 1.- Para el Factor por Días LABORADOS, 2.- Para el Factor por Días NO LABORADOS (Ausencias)")> ByVal Respuesta As Integer
    ) As Double
        ' The five arguments reach FactorDiasLabMens in their declared order with no conversion.
        ' For example, a 30-day month, normal calculation, 26 days worked, 4 rest days and the
        ' worked-days factor arrives as (2, 0, 26, 4, 1).
        FactorPorDiasLaboradosMensual = FactorDiasLabMens(DiasDelPeriodo, QuieroAjusteDecenal, DiasLaborados, DiasDeDescanso, Respuesta)
    End Function
#End Region

#Region "Días de Descanso"
    ''' <summary>
    ''' A worksheet function returns one Double, so Respuesta picks which of the three figures comes
    ''' back: the double pay, the ISR-exempt part or the taxable part. A sheet that needs all three
    ''' calls this function three times with the same inputs and Respuesta set to 1, 2 and 3.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Nominales",
    Description:="Calcula el Monto a pagar por concepto de Descanso Laborado, separando el Pago, la Parte exenta y la parte gravada al ISR",
    HelpTopic:="https://ayuda.example/descanso-laborado.html")>
    Public Function DescansoLaborado(
     <ExcelArgument(Description:="Un Número en razón de los Días de Descanso, que corresponden a las veces en que fueron laborados en el Periodo de pago a calcular")> ByVal DiasDeDescLaborados As Integer,
     <ExcelArgument(Description:="Un Número en razón de la respuesta deseada para el Cálculo: 1.-El monto del Pago doble, 2.- Para la parte exenta al ISR y 3.- Para la parte gravable al ISR")> ByVal Respuesta As Integer,
     <ExcelArgument(Description:="Ingrese el Monto del Salario Diario Base o Nominal que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para el esta prestación")> ByVal SalarioDiario As Double,
     <ExcelArgument(Description:="Ingrese (en caso de existir) el monto que corresponde a la parte exenta al ISR por el pago de Tiempo extraordinario que se paga en el mismo periodo de cálculo de esta prestación (escriba un CERO ""0"" si no existe)")> ByVal MontoExenHorExt As Double,
     <ExcelArgument(Description:="El Salario Mínimo General del Área geográfica o Unidad de Medida y Actualización aplicable, en función de la Fecha que se hace al cálculo (el ACTUAL basado en las Homologaciones desde 2012)")> ByVal SalMinGenZon As Double
    ) As Double
        ' Arguments are forwarded in declared order. MontoExenHorExt is meant to be 0 when no
        ' overtime exemption applies in the same period, so that value must still be supplied
        ' rather than left blank.
        DescansoLaborado = DescansoLaborad(DiasDeDescLaborados, Respuesta, SalarioDiario, MontoExenHorExt, SalMinGenZon)
    End Function
#End Region

#Region "Premio por Asistencia"
    ''' <summary>
    ''' This function and PremioPorPuntualidad declare the same six parameters with the same codes,
    ''' including a Respuesta 4 for the exempt part that the description says is always nil for this
    ''' benefit. They differ only in the helper they call and in the ValidaUsuario step below.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Nominales",
    Description:="Calcula el Monto a pagar por concepto de Premio por Asistencia, separando el Pago, la Parte NO integrable y la integrable al SBC, así como la exenta al ISR",
    HelpTopic:="https://ayuda.example/premio-por-asistencia.html")>
    Public Function PremioPorAsistencia(
     <ExcelArgument(Description:="Un Número en razón del Cálculo que se va a efectuar: 1.- Para Semanal, 2.- Para Decenal, 3.- Para Catorcenal, 4.- Para Quincenal, 5.- Para Mensual")> ByVal TipoPagoNom As Integer,
     <ExcelArgument(Description:="Respuesta deseada: 1.- Para el pago Nominal, 2.- Para la Parte NO integrable al SBC, 3.- La Parte integrable al SBC, 4.- La parte exenta (Uso de TDI-ExCalc, se aclara que esta prestación NO tiene exentos)")> ByVal Respuesta As Integer,
     <ExcelArgument(Description:="Ingrese el Monto del Salario Base de Cotización que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para el esta prestación")> ByVal SBC As Double,
     <ExcelArgument(Description:="El valor que corresponde al Porcentaje que se pagara por esta Prestación y que le será aplicado al Importe por SBC, en Formato decimal, por Ejemplo: 10% se ingresa como: 0.10")> ByVal PorcPagado As Double,
     <ExcelArgument(Description:="Indique los días a considerar como Periodo Nominal para efectuar el cálculo de la Prestación, en acuerdo con Tipo de pago que se ingreso en el Primer parámetro antes descrito (Semanal, Decenal, etc.)")> ByVal DiasDeCalculo As Double,
     <ExcelArgument(Description:="Indique los días REALES del Periodo Nominal que tiene el Trabajador en razón del Pago NORMAL (por Ejemplo): 7 para el  Periodo Semanal, 10 Por el Decenal, 14, 15, 15.2083, 30 o 30.4")> ByVal DiasNormalesPorPeriodo As Double
    ) As Double
        ' ValidaUsuario takes no arguments and runs before the calculation begins. Within this
        ' module it is called only here; PremioPorPuntualidad skips it despite taking the same
        ' inputs, so the two wrappers are not interchangeable.
        ValidaUsuario()
        ' DiasDeCalculo and DiasNormalesPorPeriodo are Double rather than Integer, so fractional
        ' period lengths such as 15.2083 or 30.4 reach the helper intact. TipoPagoNom (1 to 5) and
        ' Respuesta (1 to 4) are passed through without any range check.
        PremioPorAsistencia = PremioPorAsistenc(TipoPagoNom, Respuesta, SBC, PorcPagado, DiasDeCalculo, DiasNormalesPorPeriodo)
    End Function
#End Region

#Region "Premio por Puntualidad"
    ''' <summary>
    ''' Same inputs and codes as PremioPorAsistencia. The percentage is supplied as a decimal, so
    ''' 10% arrives as 0.10 and the wrapper does not scale it.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Nominales",
    Description:="Calcula el Monto a pagar por concepto de Premio por Puntualidad, separando el Pago, la Parte NO integrable y la integrable al SBC, así como la exenta al ISR",
    HelpTopic:="https://ayuda.example/premio-por-puntualidad.html")>
    Public Function PremioPorPuntualidad(
     <ExcelArgument(Description:="Un Número en razón del Cálculo que se va a efectuar: 1.- Para Semanal, 2.- Para Decenal, 3.- Para Catorcenal, 4.- Para Quincenal, 5.- Para Mensual")> ByVal TipoPagoNom As Integer,
     <ExcelArgument(Description:="Respuesta deseada: 1.- Para el pago Nominal, 2.- Para la Parte NO integrable al SBC, 3.- La Parte integrable al SBC, 4.- La parte exenta (Uso de TDI-ExCalc, se aclara que esta prestación NO tiene exentos)")> ByVal Respuesta As Integer,
     <ExcelArgument(Description:="Ingrese el Monto del Salario Base de Cotización que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para el esta prestación")> ByVal SBC As Double,
     <ExcelArgument(Description:="El valor que corresponde al Porcentaje que se pagara por esta Prestación y que le será aplicado al Importe por SBC, en Formato decimal, por Ejemplo: 10% se ingresa como: 0.10")> ByVal PorcPagado As Double,
     <ExcelArgument(Description:="Indique los días a considerar como Periodo Nominal para efectuar el cálculo de la Prestación, en acuerdo con Tipo de pago que se ingreso en el Primer parámetro antes descrito (Semanal, Decenal, etc.)")> ByVal DiasDeCalculo As Double,
     <ExcelArgument(Description:="Indique los días REALES del Periodo Nominal que tiene el Trabajador en razón del Pago NORMAL (por Ejemplo): 7 para el  Periodo Semanal, 10 Por el Decenal, 14, 15, 15.2083, 30 o 30.4")> ByVal DiasNormalesPorPeriodo As Double
    ) As Double
        ' Forwards all six arguments unchanged and in declared order to PremioPorPuntualid, with
        ' no validation step before the call.
        PremioPorPuntualidad = PremioPorPuntualid(TipoPagoNom, Respuesta, SBC, PorcPagado, DiasDeCalculo, DiasNormalesPorPeriodo)
    End Function
#End Region

#End Region ' Nominales TELRARA



#Region "Patronales"

#Region "Infonavit"
    ''' <summary>
    ''' RespuestaEsp selects one result from 0 to 5, starting with 0 for the UMI value and ending
    ''' with 5 for the per-period average of retention plus insurance. The date is needed only to
    ''' choose the minimum-wage or UMA figure for its year inside the helper.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales",
    Description:="Calcula la Amortización por Crédito al INFONAVIT; por un FACTOR de Descuento especifico, para descontarlo al Trabajador(a) en los periodos Nominales, el RESULTADO se da en opción a UNA respuesta esperada acerca del calculo final que se desea obtener",
    HelpTopic:="https://ayuda.example/amortizacion-infonavit-por-factor-de-descuento.html")>
    Public Function AmortizInfonavitPorFactorDeDesc(
     <ExcelArgument(Description:="Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente o señale la Celda que lo contiene")> ByVal FechaDeseada As Date,
     <ExcelArgument(Description:="Ingrese el FACTOR de descuento que se aplicara al cálculo de la Amortización del Crédito al Trabajador(a) o señale la Celda que lo contiene, con el puntero de Mouse")> ByVal FactorDeDesc As Double,
     <ExcelArgument(Description:="Ingrese el Monto del Seguro de Daños a la Vivienda del Trabajador(a), en el que se basara el cálculo que se aplicara a la respuesta esperada del cálculo")> ByVal SegVivienda As Double,
     <ExcelArgument(Description:="Ingrese el número de Días que componen el Bimestre a calcular o señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasBimestre As Integer,
     <ExcelArgument(Description:="Ingrese el número de Días que COTIZO el Trabajador(a) en el Bimestre a calcular ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasQueCotizo As Integer,
     <ExcelArgument(Description:="Ingrese el número de PERIODOS Nominales dentro del Bimestre a calcular o señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PeriodosEnBim As Integer,
     <ExcelArgument(Description:="Ingrese el número de RESPUESTA esperada al terminar el cálculo: 0.- UMI 1.-Amortización Diaria, 2.-Monto del Bimestre, 3.-Retención SIN Seguro, 4.-Retención con Seguro, 5.-Retención y Seguro promedio en Periodos")> ByVal RespuestaEsp As Integer
    ) As Double
        Dim Ano As Integer
        ' The date is split because the helper takes separate integers. For example, 15/03/2024
        ' gives Ano 2024, Mes 3 and Dia 15.
        Ano = Year(FechaDeseada)
        Dim Mes As Integer = Month(FechaDeseada)
        ' The fully qualified name binds the call to the Visual Basic runtime's Day function even
        ' if another member called Day is in scope. Year and Month are called unqualified.
        Dim Dia As Integer = Microsoft.VisualBasic.DateAndTime.Day(FechaDeseada)
        ' The helper's argument order differs from the Excel parameter order: the day counts and
        ' the selector come first, then SegVivienda, and FactorDeDesc goes last. SegVivienda and
        ' FactorDeDesc are both Double, so swapping them would still compile and would silently
        ' produce wrong figures. Any edit must keep these positions aligned with the helper's
        ' signature.
        AmortizInfonavitPorFactorDeDesc = AmortInfonFactorDesc(Ano, Mes, Dia, DiasBimestre, DiasQueCotizo, PeriodosEnBim, RespuestaEsp, SegVivienda, FactorDeDesc)
    End Function

    ''' <summary>
    ''' RespuestaEsp picks one of nine outputs, from 1 for the basic amount to 9 for the minimum
    ''' annual pension. The family inputs (Esposa as 0 or 1, HijosMenores, Padres) and EdadJubilac
    ''' are all Integer counts passed straight through.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales",
    Description:="Calcula la Pensión de Ley 1973; modalidad que, aplica si se cuenta con cotizaciones de ANTES del 1 de julio de 1997, con un mínimo 500 semanas cotizadas y Edad de 60 a 65 Años, el RESULTADO se da en opción a UNA respuesta esperada a obtener",
    HelpTopic:="https://ayuda.example/calcular-pension-ley-de-1973.html")>
    Public Function CalculaPensionLey73(
     <ExcelArgument(Description:="Ingrese la FECHA en que se dio de BAJA, como base para calcular la Pensión (2017-al Año en CURSO) Formato: DD/MM/AAAA, para utilizar el Salario Mínimo General y/o la UMA aplicable correspondiente")> ByVal FechaDeBaja As Date,
     <ExcelArgument(Description:="Ingrese la FECHA en que, se hace la Solicitud de la Pensión para calcular la Actualización correspondiente  (2017-al Año en CURSO) Formato: DD/MM/AAAA o señale la Celda que lo contiene")> ByVal FechaDeSolicitud As Date,
     <ExcelArgument(Description:="Ingrese el Numero de Semanas totales COTIZADAS (deben haber INICIADO desde ANTES de 1997) o señale la Celda que lo contiene, con el puntero de Mouse")> ByVal SemanasCotiz As Integer,
     <ExcelArgument(Description:="Ingrese un CERO (0) si la persona que solicita el cálculo NO TIENE Esposa; de lo contrario Ingrese un UNO (1), para indicar que, SI LA TIENE o señale la Celda que lo contiene el dato")> ByVal Esposa As Integer,
     <ExcelArgument(Description:="Ingrese el número de Hijos Menores de 16 o de 25 Años, que estén Estudiando, que tiene el solicitante, o bien, señale la Celda que contiene el dato, con el puntero de Mouse")> ByVal HijosMenores As Integer,
     <ExcelArgument(Description:="Ingrese el número de Padres del solicitante (sólo a falta de Esposa y/o Hijos) o bien, señale la Celda que contiene el dato, con el puntero de Mouse")> ByVal Padres As Integer,
     <ExcelArgument(Description:="Ingrese el número AÑOS de Edad cumplidos y/o agregue UN Año más, si la fracción de Meses SUPERA los SEIS Meses más UN Día, por el Solicitante o bien, señale la Celda que contiene el dato")> ByVal EdadJubilac As Integer,
     <ExcelArgument(Description:="Ingrese el importe del Salario Diario Promedio (últimas 250 Semanas) Ley del 1973 o bien, señale la Celda que contiene el dato, con el puntero de Mouse")> ByVal SalDiarPromed As Double,
     <ExcelArgument(Description:="1.-Cuantía Básica, 2.-Importe de Incrementos, 3.-Cuantía De la Pensión, 4.-La Pensión por Edad, 5.-Importe de Asignaciones, 6.-Total de Pensión, 7.-La Pensión Mensual, 8.-Pensión Garantizada, 9.-Pensión Min. Anual")> ByVal RespuestaEsp As Integer
    ) As Double
        ' The withdrawal date supplies all three parts the helper uses: year, month and day.
        Dim Ano As Integer = Year(FechaDeBaja)
        ' Only the year of the request date is kept, so any two request dates in the same calendar
        ' year give the same result.
        Dim AnoPaso As Integer = Year(FechaDeSolicitud)
        ' Mes and Dia come from FechaDeBaja, not FechaDeSolicitud, and the qualified Day call
        ' avoids any name clash with another member called Day.
        Dim Mes As Integer = Month(FechaDeBaja), Dia As Integer = Microsoft.VisualBasic.DateAndTime.Day(FechaDeBaja)
        ' The helper receives the withdrawal date parts, then the request year, the counts and the
        ' selector, and SalDiarPromed last. RespuestaEsp (Integer) sits just before SalDiarPromed
        ' (Double) in that call, which is the reverse of the Excel order. For example, baja
        ' 30/06/2020 with a request in 2023 begins the call as (2020, 6, 30, 2023, …).
        CalculaPensionLey73 = PensLey73(Ano, Mes, Dia, AnoPaso, SemanasCotiz, Esposa, HijosMenores, Padres, EdadJubilac, RespuestaEsp, SalDiarPromed)
    End Function

    ''' <summary>
    ''' This function returns one allowance in detail where CalculaPensionLey73 returns only their
    ''' total. RespuestaEsp runs from 0 for the age percentage to 5 for the annual sum of all
    ''' allowances.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales",
    Description:="La Función ""CalculaPensionLey73"", solo calcula las Asignaciones y las muestra en modo TOTAL; esta Función de Asignaciones a Pensión de Ley 73, las calcula y muestra en detalle y el RESULTADO se da en opción a UNA respuesta esperada",
    HelpTopic:="https://ayuda.example/calcular-pension-ley-de-1973.html")>
    Public Function AsignacionesPensionLey73(
     <ExcelArgument(Description:="Ingrese la FECHA de BAJA ORIGINAL que desea calcular (2017-al Año en CURSO) Formato: DD/MM/AAAA, para utilizar el Salario Mínimo General y/o la UMA aplicable correspondiente")> ByVal FechaDeseada As Date,
     <ExcelArgument(Description:="Ingrese el Numero de Semanas totales COTIZADAS (deben haber INICIADO desde ANTES de 1997) o señale la Celda que lo contiene, con el puntero de Mouse")> ByVal SemanasCotiz As Integer,
     <ExcelArgument(Description:="Ingrese un CERO (0) si la persona que solicita el cálculo NO TIENE Esposa; de lo contrario Ingrese un UNO (1), para indicar que, SI LA TIENE o señale la Celda que lo contiene el dato")> ByVal Esposa As Integer,
     <ExcelArgument(Description:="Ingrese el número de Hijos Menores de 16 o de 25 Años, que estén Estudiando, que tiene el solicitante, o bien, señale la Celda que contiene el dato, con el puntero de Mouse")> ByVal HijosMenores As Integer,
     <ExcelArgument(Description:="Ingrese el número de Padres del solicitante (sólo a falta de Esposa y/o Hijos) o bien, señale la Celda que contiene el dato, con el puntero de Mouse")> ByVal Padres As Integer,
     <ExcelArgument(Description:="Ingrese el número AÑOS de Edad cumplidos y/o agregue UN Año más, si la fracción de Meses SUPERA los SEIS Meses más UN Día, por el Solicitante o bien, señale la Celda que contiene el dato")> ByVal EdadJubilac As Integer,
     <ExcelArgument(Description:="Ingrese el importe del Salario Diario Promedio (últimas 250 Semanas) Ley del 1973 o bien, señale la Celda que contiene el dato, con el puntero de Mouse")> ByVal SalDiarPromed As Double,
     <ExcelArgument(Description:="0.-El Porcentaje de pensión por Edad, 1.-Ayuda Anual Esposa, 2.-Ayuda Anual Padres, 3.-Ayuda Anual Hijos Menores o estudiando, 4.-Ayuda Anual por soledad, 5.-Monto Anual de las Asignaciones")> ByVal RespuestaEsp As Integer
    ) As Double
        Dim Ano As Integer = Year(FechaDeseada)
        Dim Mes As Integer = Month(FechaDeseada), Dia As Integer = Microsoft.VisualBasic.DateAndTime.Day(FechaDeseada)
        ' No request date or request year is taken here, so the helper gets only the withdrawal
        ' date parts. No inflation update is part of this result.
        AsignacionesPensionLey73 = AsignacPensLey73(Ano, Mes, Dia, SemanasCotiz, Esposa, HijosMenores, Padres, EdadJubilac, RespuestaEsp, SalDiarPromed)
    End Function

    ''' <summary>
    ''' HelpTopic is empty, so Excel shows no help link for this function. The answer codes run from
    ''' 1 for the origin index to 5 for the updated amount.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Impuestos",
    Description:="Calcula la ACTUALIZACIÓN INFLACIONARIA; desde la Fecha de Origen, a la Fecha de destino, desde el Año 2010 el Actual o en curso, el RESULTADO se da en opción a UNA respuesta esperada acerca del cálculo final que se desea obtener", HelpTopic:="")>
    Public Function ActualizacionInflacionaria(
     <ExcelArgument(Description:="Ingrese la FECHA de ORIGEN que desea calcular (desde 2010 hasta UN Año ANTES del Actual o en CURSO) en Formato: DD/MM/AAAA, para utilizar el Índice Nacional de Precios al Consumidor (INPC) correspondiente o señale la Celda que lo contiene")> ByVal FechaDeOrigen As Date,
     <ExcelArgument(Description:="Ingrese la FECHA de DESTINO que desea calcular (desde 2011 hasta el Año ACTUAL o en CURSO) en Formato: DD/MM/AAAA, para utilizar el Índice Nacional de Precios al Consumidor (INPC) correspondiente o señale la Celda que lo contiene")> ByVal FechaDeDestino As Date,
     <ExcelArgument(Description:="Ingrese el importe o VALOR, al que se desea actualizar, el cálculo inflacionario")> ByVal Importe As Double,
     <ExcelArgument(Description:="Ingrese el número de RESPUESTA esperada al terminar el cálculo: 1.-lndice de Origen, 2.-lndice de Destino, 3.-Factor del Periodo, 4.-Porcentaje  del Periodo, 5.-Importe Actualizado")> ByVal RespuestaEsp As Integer
    ) As Double

        ' Only the year and month of each date are kept and the days are dropped. Any two dates
        ' within the same month therefore select the same index.
        Dim AnoPasoOri As Integer, AnoPasoDes As Integer, MesPaso As Integer,
         MesPasoDes As Integer
        AnoPasoOri = Year(FechaDeOrigen)
        ' The origin year is clamped to the range 2010 to 2025 through a single-line If that nests
        ' a second If in its Else branch. For example, 2008 becomes 2010, 2031 becomes 2025 and
        ' 2018 is unchanged. The month is not adjusted, so a date in July 2031 is treated as July
        ' 2025.
        If AnoPasoOri < 2010 Then AnoPasoOri = 2010 Else If AnoPasoOri > 2025 Then AnoPasoOri = 2025
        MesPaso = Month(FechaDeOrigen)
        AnoPasoDes = Year(FechaDeDestino)
        ' The destination year gets the same clamping. Nothing here checks that the origin date
        ' comes before the destination; that order is left to the helper.
        If AnoPasoDes < 2010 Then AnoPasoDes = 2010 Else If AnoPasoDes > 2025 Then AnoPasoDes = 2025
        MesPasoDes = Month(FechaDeDestino)
        ' Example: origin 15/06/2012 and destination 20/01/2030 reach the helper as (2012, 6,
        ' 2025, 1, RespuestaEsp, Importe), because the clamp has already capped the destination
        ' year.
        ActualizacionInflacionaria = ActualizaInflacAnual(AnoPasoOri, MesPaso, AnoPasoDes, MesPasoDes, RespuestaEsp, Importe)
    End Function

    ''' <summary>
    ''' The description ties each year to its December index, so the helper takes only years and the
    ''' months of both dates play no part.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Impuestos",
    Description:="Calcula la ACTUALIZACIÓN INFLACIONARIA ANUAL; para la Pensión de Ley 1973, desde la Fecha de Origen, a la Fecha de destino, funciona desde el Año 2017 el Actual o en curso, el RESULTADO se da en opción a UNA respuesta esperada en modo numérico",
    HelpTopic:="https://ayuda.example/actualizacion-inflacionaria-pension-de-1973.html")>
    Public Function ActualizInflacPension73(
     <ExcelArgument(Description:="Ingrese la FECHA de ORIGEN que desea calcular (desde 2017 hasta el Año Actual o en CURSO) en Formato: DD/MM/AAAA, para utilizar el Índice Nacional de Precios al Consumidor (INPC)")> ByVal FechaDeOrigen As Date,
     <ExcelArgument(Description:="Ingrese la FECHA de DESTINO que desea calcular (desde 2017 hasta el Año ACTUAL o en CURSO) en Formato: DD/MM/AAAA, para utilizar el Índice Nacional de Precios al Consumidor (INPC) correspondiente")> ByVal FechaDeDestino As Date,
     <ExcelArgument(Description:="Ingrese el importe o VALOR; de la Pensión Ley de 1973, a la que se desea actualizar, el cálculo inflacionario")> ByVal Importe As Double,
     <ExcelArgument(Description:="Ingrese el número de RESPUESTA esperada: 1.-Índice (Diciembre) del Año de Origen, 2.-Índice (Diciembre) del Año de Destino, 3.-Factor del Periodo, 4.-Porcentaje del Periodo, 5.-Importe Actualizado")> ByVal RespuestaEsp As Integer
    ) As Double

        Dim AnoPasoOri As Integer, AnoPasoDes As Integer
        ' Unlike ActualizacionInflacionaria, the years are not clamped here, so any year,
        ' including ones before 2017, reaches ActualizaPens73Anual as given. For example,
        ' 10/05/2018 and 02/02/2024 become 2018 and 2024.
        AnoPasoOri = Year(FechaDeOrigen)
        AnoPasoDes = Year(FechaDeDestino)
        ActualizInflacPension73 = ActualizaPens73Anual(AnoPasoOri, AnoPasoDes, RespuestaEsp, Importe)
    End Function
#End Region

#Region "Nuevos Decretos Infonavit"
    ''' <summary>
    ''' The fixed monthly amount replaces the date and factor used by
    ''' AmortizInfonavitPorFactorDeDesc, so this calculation needs no date at all. RespuestaEsp runs
    ''' from 1 to 5, with no 0 option.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales",
    Description:="Calcula la Amortización por Crédito al INFONAVIT; por una CUOTA FIJA de Descuento, para descontarlo al Trabajador(a) en los periodos Nominales, el RESULTADO se da en opción a UNA respuesta esperada acerca del calculo final que se desea obtener",
    HelpTopic:="https://ayuda.example/amortizacion-infonavit-por-cuota-fija.html")>
    Public Function AmortizInfonavitPorCuotaFija(
     <ExcelArgument(Description:="Ingrese la CUOTA FIJA de descuento que se aplicara al cálculo de la Amortización del Crédito al Trabajador(a) o señale la Celda que lo contiene, con el puntero de Mouse")> ByVal RetencionMens As Double,
     <ExcelArgument(Description:="Ingrese el Monto del Seguro de Daños a la Vivienda del Trabajador(a), en el que se basara el cálculo que se aplicara a la respuesta esperada del cálculo")> ByVal SegVivienda As Double,
     <ExcelArgument(Description:="Ingrese el número de Días que componen el Bimestre a calcular o señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasBimestre As Integer,
     <ExcelArgument(Description:="Ingrese el número de Días que COTIZO el Trabajador(a) en el Bimestre a calcular ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasQueCotizo As Integer,
     <ExcelArgument(Description:="Ingrese el número de PERIODOS Nominales dentro del Bimestre a calcular o señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PeriodosEnBim As Integer,
     <ExcelArgument(Description:="Ingrese el número de RESPUESTA esperada al terminar el cálculo: 1.-Amortización Diaria, 2.-Monto del Bimestre, 3.-Retención SIN Seguro, 4.-Retención con Seguro, 5.-Retención y Seguro promedio en Periodos")> ByVal RespuestaEsp As Integer
    ) As Double
        ' The helper takes the Integer day counts, periods and selector first, then RetencionMens
        ' and SegVivienda last. These two are adjacent Doubles, so their order must match the
        ' helper exactly.
        AmortizInfonavitPorCuotaFija = AmortInfonCuotFija(DiasBimestre, DiasQueCotizo, PeriodosEnBim, RespuestaEsp, RetencionMens, SegVivienda)
    End Function
#End Region

#Region "Decretos Infonavit <=1998"
    ''' <summary>
    ''' For credits under the pre-1998 scheme, the minimum-wage or UMA amount is supplied directly
    ''' in UnidadDeMedida instead of being derived from a date. RespuestaEsp has seven options, from
    ''' 0 for the SBA in multiples of UMA to 6 for the per-period retention plus averaged insurance.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales",
    Description:="Calcula la Amortización por Crédito al INFONAVIT; por un PORCENTAJE de Descuento, en Contratos de antes del 31 de Diciembre de 1998, actualmente VIGENTES y descontarlo en los periodos Nominales, el RESULTADO es opcional a la respuesta deseada",
    HelpTopic:="https://ayuda.example/amortizacion-infonavit-por-porcentaje-de-descuento.html")>
    Public Function AmortizInfonavPorcentDeDesc98(
     <ExcelArgument(Description:="Ingrese el SALARIO BASE DE APORTACIÓN (SBA) del Trabajador(a) o señale la Celda que lo contiene, con el puntero de Mouse")> ByVal SalBaseAportac As Double,
     <ExcelArgument(Description:="Ingrese el PORCENTAJE de descuento NOTIFICADO que se aplicara al SBA para el cálculo de la Amortización del Crédito al Trabajador(a) o señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PorcentDeDesc As Double,
     <ExcelArgument(Description:="Ingrese el Monto del Seguro de Daños a la Vivienda del Trabajador(a), en el que se basara el cálculo que se aplicara a la respuesta esperada del cálculo")> ByVal SegVivienda As Double,
     <ExcelArgument(Description:="Ingrese el Monto del Salario Mínimo General (SMG para calculos de hasta el 31-12-2015) o Unidad de Medida y Actualización (UMA) para 2016 en adelante")> ByVal UnidadDeMedida As Double,
     <ExcelArgument(Description:="Ingrese el número de Días que COTIZO el Trabajador(a) en el Bimestre a calcular ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasQueCotizo As Integer,
     <ExcelArgument(Description:="Ingrese el número de PERIODOS Nominales dentro del Bimestre a calcular o señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PeriodosEnBim As Integer,
     <ExcelArgument(Description:="Su Número de RESPUESTA: 0.-SBA en Veces UMA, 1.-Porcent. de Desc, 2.-Amortiz. Diaria, 3.-Retención Bimestre, 4.-Retenc. Periodo, 5.-Retenc. Periodo con Seguro, 6.-Retenc. Periodo más Seguro (promedio)")> ByVal RespuestaEsp As Integer
    ) As Double
        ' No bimester length is taken here. After the Integer cotized days, periods and selector,
        ' the helper receives four Doubles in a row (SegVivienda, UnidadDeMedida, SalBaseAportac,
        ' PorcentDeDesc), and misplacing any of them would compile without error.
        AmortizInfonavPorcentDeDesc98 = AmortInfonPorcDesc98(DiasQueCotizo, PeriodosEnBim, RespuestaEsp, SegVivienda, UnidadDeMedida, SalBaseAportac, PorcentDeDesc)
    End Function

    ''' <summary>
    ''' This variant takes neither UnidadDeMedida nor a bimester length, and its RespuestaEsp runs
    ''' from 1 to 5, not 0 to 6 as in AmortizInfonavPorcentDeDesc98.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales",
    Description:="Calcula la Amortización por Crédito al INFONAVIT; por un PORCENTAJE de Descuento, para descontarlo al Trabajador(a) en los periodos Nominales, el RESULTADO se da en opción a UNA respuesta esperada acerca del calculo final que se desea obtener",
    HelpTopic:="https://ayuda.example/amortizacion-infonavit-por-porcentaje-de-descuento.html")>
    Public Function AmortizInfonavitPorPorcentDeDesc(
     <ExcelArgument(Description:="Ingrese el SALARIO BASE DE APORTACIÓN (SBA) del Trabajador(a) o señale la Celda que lo contiene, con el puntero de Mouse")> ByVal SalBaseAportac As Double,
     <ExcelArgument(Description:="Ingrese el PORCENTAJE de descuento que se aplicara al SBA para el cálculo de la Amortización del Crédito al Trabajador(a) o señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PorcentDeDesc As Double,
     <ExcelArgument(Description:="Ingrese el Monto del Seguro de Daños a la Vivienda del Trabajador(a), en el que se basara el cálculo que se aplicara a la respuesta esperada del cálculo")> ByVal SegVivienda As Double,
     <ExcelArgument(Description:="Ingrese el número de Días que COTIZO el Trabajador(a) en el Bimestre a calcular ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasQueCotizo As Integer,
     <ExcelArgument(Description:="Ingrese el número de PERIODOS Nominales dentro del Bimestre a calcular o señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PeriodosEnBim As Integer,
     <ExcelArgument(Description:="Ingrese el número de RESPUESTA esperada al terminar el cálculo: 1.-Amortización Diaria, 2.-Monto del Bimestre, 3.-Retención SIN Seguro, 4.-Retención con Seguro, 5.-Retención y Seguro promedio en Periodos")> ByVal RespuestaEsp As Integer
    ) As Double
        ' After the three Integers, the helper receives SegVivienda, SalBaseAportac and
        ' PorcentDeDesc as three adjacent Doubles. That is not the order in which Excel supplies
        ' them (salary, percentage, insurance).
        AmortizInfonavitPorPorcentDeDesc = AmortInfonPorcentDesc(DiasQueCotizo, PeriodosEnBim, RespuestaEsp, SegVivienda, SalBaseAportac, PorcentDeDesc)
    End Function
#End Region ' Infonavit <=1998

#End Region ' Patronales

End Module
