' These are worksheet functions that the ExcelFunction and ExcelArgument attributes expose to
' Excel, each a thin wrapper that prepares spreadsheet inputs and hands them to a helper of
' similar name. The subsidy calculators split the payment date into year and month with Year and
' Month, then pass those with the income and, where present, the day count. The table lookups add
' one cent to the income before delegating, and the bimonthly lookup first turns a bimester name
' into a number from 1 to 6. No state is kept between calls, so any call order works; some
' wrappers call ValidaUsuario before computing.
Option Strict Off
Option Explicit On

Imports ExcelDna.Integration

Partial Public Module InterfasesCpp

#Region "ISR"

#Region "FUNCIONES DE CALCULO"


#Region "Por Depósitos en Efectivo"

    ''' <summary>
    ''' Passes the year, the answer selector and the deposit total to IsrPorElIDE exactly as Excel
    ''' supplies them, with no cent adjustment and no date split, unlike the other wrappers here.
    ''' </summary>
    <ExcelFunction(Description:="Calcula el Impuesto a los Depósitos en Efectivo; a los Ejercicios de 2008 a 2009, les aplica un tope exento de $ 25,000.00 é impuesto del 2% y en los Ejercicio de 2010 a 2013, les aplica un tope exento de $ 15,000.00 é impuesto del 3%", Category:="TELRARA-Impuestos",
                   HelpTopic:="https://ayuda.calculo-impuestos.example/isr-por-depositos-en-efectivo.html")>
    Public Function IsrPorIDE(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea calcular, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer,
                           <ExcelArgument(Description:="Un Número en razón del Cálculo a efectuar: 1- Base Gravable para Impuesto, 2- El Impuesto del Mes")> ByVal Respuesta As Integer,
                           <ExcelArgument(Description:="Ingrese el Monto total de los Depósitos en Efectivo a los que se calculara el Impuesto ó señale la Celda que contiene el dato, con el puntero de Mouse")> ByVal DepositosEnEfectivo As Double) As Double
        ' Respuesta is not range-checked here, so a value other than 1 or 2 reaches IsrPorElIDE
        ' unchanged and its result decides what the cell shows.
        IsrPorIDE = IsrPorElIDE(Ejercicio, Respuesta, DepositosEnEfectivo)
    End Function

#End Region

#Region "De Diario"

    ''' <summary>
    ''' Takes a full date rather than a year so the month can also reach the calculation, because
    ''' the description splits one year into periods before and after a cut-over month.
    ''' </summary>
    <ExcelFunction(Description:="Calcula el SPE (Subsidio Para el Empleo) sobre la Tarifa Diaria hasta Abril de 2024 y/o el VALOR calculado por DECRETOS de Mayo y Diciembre de 2024 para 2025, aplicable a pagos sobre UN SOLO día, y por los Ejercicios de 2008 al Año en CURSO o Actual", Category:="TELRARA-Impuestos",
                   HelpTopic:="https://ayuda.calculo-impuestos.example/spe-para-isr-diario.html")>
    Public Function SpeDiario(<ExcelArgument(Description:="Ingrese la FECHA del pago por Subsidio que desea calcular, para utilizar la Tarifa y/o calculo de 2008-2025 correspondiente ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal FechaDeCalculo As Date,
                           <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se Calculara el SUBSIDIO ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double
                           ) As Double
        ' Runs before the date is split and before SpeDiar is reached, so its check comes first on
        ' every call of this function.
        ValidaUsuario()
        ' Year drops the month and day; with Ejerc and Mes this function sees only the year and
        ' month, so two dates in the same month give the same subsidy.
        Dim Ejerc As Integer = Year(FechaDeCalculo)
        ' Month yields 1 to 12; for example, a date on the 20th of the fifth month gives Mes = 5,
        ' and the 20 is discarded.
        Dim Mes As Integer = Month(FechaDeCalculo)
        ' SpeDiar gets no day count, since this wrapper covers a payment for a single day; the
        ' income is passed without the one-cent nudge the table lookups apply.
        SpeDiario = SpeDiar(Ejerc, Mes, PercGrav)
    End Function

#End Region


#Region "De Semanal"
    ''' <summary>
    ''' The argument text asks for 1 to 7 days, but DiasDeCalculo is a Double with no range check
    ''' here, so 0, 8 or a fraction such as 3.5 reaches SpeSemana unchanged.
    ''' </summary>
    <ExcelFunction(Description:="Calcula el SPE (Subsidio Para el Empleo) sobre la Tarifa Semanal hasta Abril de 2024 y/o el VALOR calculado por DECRETOS de Mayo y Diciembre de 2024 para 2025, aplicable a pagos de UNO y/o hasta SIETE días, y por los Ejercicios de 2008 al Año en CURSO", Category:="TELRARA-Impuestos",
                   HelpTopic:="https://ayuda.calculo-impuestos.example/spe-para-isr-semanal.html")>
    Public Function SpeSemanal(<ExcelArgument(Description:="Ingrese la FECHA del pago por Subsidio que desea calcular, para utilizar la Tarifa y/o calculo de 2008-2025 correspondiente ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal FechaDeCalculo As Date,
                               <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se Calculara el Subsidio Para el Empleo, ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double,
                               <ExcelArgument(Description:="Ingrese el Número de días (1 – 7) en los que se obtuvo el Ingreso gravable ó señale la Celda que contiene el dato, con el puntero de Mouse")> ByVal DiasDeCalculo As Double
                               ) As Double
        ' The year and month are derived the same way as in SpeDiario, so the weekly result can
        ' change between two payment dates in the same year.
        Dim Ejerc As Integer = Year(FechaDeCalculo)
        Dim Mes As Integer = Month(FechaDeCalculo)
        ' The four values go to SpeSemana in the order year, month, income, days; that order has
        ' to match the helper's signature.
        SpeSemanal = SpeSemana(Ejerc, Mes, PercGrav, DiasDeCalculo)
    End Function

#End Region


#Region "De Decenal"

    ''' <summary>
    ''' Decade-period counterpart of SpeSemanal; the day count is meant to be 1 to 10 but is
    ''' forwarded without bounds checking.
    ''' </summary>
    <ExcelFunction(Description:="Calcula el SPE (Subsidio Para el Empleo) sobre la Tarifa Decenal hasta Abril de 2024 y/o el VALOR calculado por DECRETOS de Mayo y Diciembre de 2024 para 2025, aplicable a pagos de UNO y/o hasta DIEZ días, y por los Ejercicios de 2008 al Año en CURSO", Category:="TELRARA-Impuestos",
                   HelpTopic:="https://ayuda.calculo-impuestos.example/spe-para-isr-decenal.html")>
    Public Function SpeDecenal(<ExcelArgument(Description:="Ingrese la FECHA del pago por Subsidio que desea calcular, para utilizar la Tarifa y/o calculo de 2008-2025 correspondiente ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal FechaDeCalculo As Date,
                               <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se Calculara el Subsidio Para el Empleo, ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double,
                              <ExcelArgument(Description:="Ingrese el Número de días (1 – 10) en los que se obtuvo el Ingreso gravable ó señale la Celda que contiene el dato, con el puntero de Mouse")> ByVal DiasDeCalculo As Double
                               ) As Double
        ' Runs first, so its check happens before any date arithmetic or call to SpeDecena.
        ValidaUsuario()
        ' For a date in the twelfth month of a year, Ejerc is that year and Mes = 12, which is all
        ' SpeDecena learns about the date.
        Dim Ejerc As Integer = Year(FechaDeCalculo)
        Dim Mes As Integer = Month(FechaDeCalculo)
        ' The income goes to SpeDecena without the one-cent adjustment used by the lookups further
        ' down.
        SpeDecenal = SpeDecena(Ejerc, Mes, PercGrav, DiasDeCalculo)
    End Function

#End Region

#Region "De Catorcenal"

    ''' <summary>
    ''' Fourteen-day counterpart; the argument text gives 1 to 14 days, and fractional or
    ''' out-of-range values are passed through.
    ''' </summary>
    <ExcelFunction(Description:="Calcula el SPE (Subsidio Para el Empleo) sobre la Tarifa Catorcenal hasta Abril de 2024 y/o el VALOR calculado por DECRETOS de Mayo y Diciembre de 2024 para 2025, aplicable a pagos de UNO y/o hasta CATORCE días, y por los Ejercicios de 2008 al Año ACTUAL", Category:="TELRARA-Impuestos",
                   HelpTopic:="https://ayuda.calculo-impuestos.example/spe-para-isr-catorcenal.html")>
    Public Function SpeCatorcenal(<ExcelArgument(Description:="Ingrese la FECHA del pago por Subsidio que desea calcular, para utilizar la Tarifa y/o calculo de 2008-2025 correspondiente ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal FechaDeCalculo As Date,
                                 <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se Calculara el Subsidio Para el Empleo, ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double,
                                  <ExcelArgument(Description:="Ingrese el Número de días (1 – 14) en los que se obtuvo el Ingreso gravable ó señale la Celda que contiene el dato, con el puntero de Mouse")> ByVal DiasDeCalculo As Double
                               ) As Double
        ' Calls Year and Month inline instead of through locals; SpeCatorcena receives the same
        ' year and month values the other wrappers compute.
        SpeCatorcenal = SpeCatorcena(Year(FechaDeCalculo), Month(FechaDeCalculo), PercGrav, DiasDeCalculo)
    End Function

#End Region

#Region "De Quincenal"

    ''' <summary>
    ''' The fortnight upper bound of 15.2083 days is fractional, which is why the day count is a
    ''' Double; 15.2083 passes through exactly as typed.
    ''' </summary>
    <ExcelFunction(Description:="Calcula el SPE (Subsidio Para el Empleo) sobre la Tarifa Quincenal hasta Abril de 2024 y/o el VALOR calculado por DECRETOS de Mayo y Diciembre de 2024 para 2025, aplicable a pagos de UNO y/o hasta 15.2083 días, y por los Ejercicios de 2008 al Año ACTUAL", Category:="TELRARA-Impuestos",
                   HelpTopic:="https://ayuda.calculo-impuestos.example/spe-para-isr-quincenal.html")>
    Public Function SpeQuincenal(<ExcelArgument(Description:="Ingrese la FECHA del pago por Subsidio que desea calcular, para utilizar la Tarifa y/o calculo de 2008-2025 correspondiente ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal FechaDeCalculo As Date,
                                  <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se Calculara el Subsidio Para el Empleo, ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double,
                                  <ExcelArgument(Description:="Ingrese el Número de días (1 – 15.2083) en los que se obtuvo el Ingreso gravable ó señale la Celda que contiene el dato, con el puntero de Mouse")> ByVal DiasDeCalculo As Double
                               ) As Double
        ' Runs before the date is split and before SpeQuincena is reached.
        ValidaUsuario()
        Dim Ejerc As Integer = Year(FechaDeCalculo)
        ' Only the month number is kept, so the first and last day of the same month give
        ' identical results for the same income and days.
        Dim Mes As Integer = Month(FechaDeCalculo)
        ' SpeQuincena gets the raw income and day count; a partial fortnight such as 7.5 days is
        ' forwarded as 7.5.
        SpeQuincenal = SpeQuincena(Ejerc, Mes, PercGrav, DiasDeCalculo)
    End Function

#End Region

#Region "De Mensual"

    ''' <summary>
    ''' Monthly counterpart, its day count at most 30.4 per the argument text; the income and days
    ''' are forwarded unchanged.
    ''' </summary>
    <ExcelFunction(Description:="Calcula el SPE (Subsidio Para el Empleo) sobre la Tarifa Mensual hasta Abril de 2024 y/o el VALOR calculado por DECRETOS de Mayo y Diciembre de 2024 para 2025, aplicable a pagos de UNO y/o hasta 30.4 días, y por los Ejercicios de 2008 al Año en CURSO", Category:="TELRARA-Impuestos",
                   HelpTopic:="https://ayuda.calculo-impuestos.example/spe-para-isr-mensual.html")>
    Public Function SpeMensual(<ExcelArgument(Description:="Ingrese la FECHA del pago por Subsidio que desea calcular, para utilizar la Tarifa y/o calculo de 2008-2025 correspondiente ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal FechaDeCalculo As Date,
                               <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se Calculara el Subsidio Para el Empleo, ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double,
                               <ExcelArgument(Description:="Ingrese el Número de días (1 – 30.4) en los que se obtuvo el Ingreso gravable ó señale la Celda que contiene el dato, con el puntero de Mouse")> ByVal DiasDeCalculo As Double
                               ) As Double
        ' As in the other subsidy wrappers, the year and month are the only parts of the date that
        ' reach SpeMens.
        Dim Ejerc As Integer = Year(FechaDeCalculo)
        ' The days value, up to 30.4 per the description, is forwarded as given.
        Dim Mes As Integer = Month(FechaDeCalculo)
        ' Argument order is year, month, income, days, the same as in the weekly, ten-day,
        ' fourteen-day and fortnight wrappers.
        SpeMensual = SpeMens(Ejerc, Mes, PercGrav, DiasDeCalculo)
    End Function

#End Region



#Region "De Anual"

    ''' <summary>
    ''' The allowed day count depends on which part of the year the date falls in, per the argument
    ''' text; this wrapper does not check it and leaves that to SpeEjercAn, which receives the month
    ''' for exactly that distinction.
    ''' </summary>
    <ExcelFunction(Description:="Calcula el SPE (Subsidio Para el Empleo) MAXIMO APLICABLE; para comprobación, hasta Abril de 2024 y/o el VALOR calculado por DECRETOS de Mayo y Diciembre de 2024 para 2025, aplicable a pagos de UNO y/o hasta 365 días, desde 2008 al Año ACTUAL", Category:="TELRARA-Impuestos",
                   HelpTopic:="https://ayuda.calculo-impuestos.example/spe-para-isr-anual.html")>
    Public Function SpeAnual(<ExcelArgument(Description:="Ingrese la FECHA del pago por Subsidio que desea calcular, para utilizar la Tarifa y/o calculo de 2008-2025 correspondiente ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal FechaDeCalculo As Date,
                               <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se Calculara el Subsidio Para el Empleo, ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double,
                               <ExcelArgument(Description:="Ingrese el Número de días (Desde 1 hasta 122 por Enero-Abril o... Desde 1 hasta 243 por Mayo-Diciembre de 2024 y/o por 1 hasta 365 por Enero-Diciembre de 2025) en los que se obtuvo el Ingreso gravable")> ByVal DiasDeCalculo As Double
                               ) As Double
        ' Runs first, before SpeEjercAn is reached.
        ValidaUsuario()
        Dim Ejerc As Integer = Year(FechaDeCalculo)
        ' The month lets SpeEjercAn tell an early-year date from a later one in the same year; for
        ' example, a date in the third month gives Mes = 3.
        Dim Mes As Integer = Month(FechaDeCalculo)
        ' The day count, up to 365 per the description, reaches SpeEjercAn unchanged; 400 would
        ' not be rejected here.
        SpeAnual = SpeEjercAn(Ejerc, Mes, PercGrav, DiasDeCalculo)
    End Function

#End Region

#End Region

#Region "FUNCIONES BUSCADORES EN LA TABLA DE TARIFAS"

#Region "Busca Tarifa Diaria"

    ''' <summary>
    ''' Daily-table lookup; Respuesta chooses the column returned (1 lower limit, 2 fixed fee, 3
    ''' rate on the excess, 4 upper limit) and the year is an Integer, so no month split applies.
    ''' </summary>
    <ExcelFunction(Description:="Localiza datos específicos de la Tarifa Diaria, para cálculos del ISR (Impuesto Sobre La Renta) en modo manual (periodo fijo), para los Ejercicios del 2008 al Año en CURSO o Actual", Category:="TELRARA-Buscadores",
                   HelpTopic:="https://ayuda.calculo-impuestos.example/buscar-tarifas-en-periodo-diaria.html")>
    Public Function TarifaDiaria(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer,
                            <ExcelArgument(Description:="Número de respuesta esperada, en razón del Cálculo a efectuar: 1.-Para el Límite inferior, 2.-Cuota fija, 3.-El Porcentaje sobre el excedente al Límite inferior y 4.-Para el Límite superior")> ByVal Respuesta As Integer,
                           <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double
                               ) As Double
        'si parece  14,000 lo conviert4e en 14,000.01, ya que viene desde excel como "double" y le  sumo .01
        Dim UnCentavo As Double = 1 / 100
        ' PercGrav is ByVal, so the reassignment changes only this local copy and never the
        ' worksheet cell; a zero income, for instance, is looked up as 0.01.
        PercGrav = PercGrav + UnCentavo

        ' The value handed to TarifDiaria is the nudged one, so whatever row TarifDiaria picks is
        ' chosen for the income plus one cent.
        TarifaDiaria = TarifDiaria(Ejercicio, Respuesta, PercGrav)
    End Function

#End Region

#Region "Busca Tarifa Semanal"

    ''' <summary>
    ''' Weekly-table lookup with the same Respuesta meanings and the same one-cent adjustment as
    ''' TarifaDiaria.
    ''' </summary>
    <ExcelFunction(Description:="Localiza datos específicos de la Tarifa Semanal, para cálculos del ISR (Impuesto Sobre La Renta) en modo manual (periodo fijo), para los Ejercicios del 2008 al Año en CURSO o Actual", Category:="TELRARA-Buscadores",
                   HelpTopic:="https://ayuda.calculo-impuestos.example/buscar-tarifas-en-periodo-semanal.html")>
    Public Function TarifaSemanal(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer,
                            <ExcelArgument(Description:="Número de respuesta esperada, en razón del Cálculo a efectuar: 1.-Para el Límite inferior, 2.-Cuota fija, 3.-El Porcentaje sobre el excedente al Límite inferior y 4.-Para el Límite superior")> ByVal Respuesta As Integer,
                                <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double
                               ) As Double
        'si parece  14,000 lo conviert4e en 14,000.01, ya que viene desde excel como "double" y le  sumo .01
        Dim UnCentavo As Double = 1 / 100
        ' An income of 1250.5 is looked up as 1250.51; the addition is in Double arithmetic, so
        ' the sum is the nearest representable value.
        PercGrav = PercGrav + UnCentavo

        ' No day count is involved: the lookup depends only on year, answer selector and adjusted
        ' income.
        TarifaSemanal = TarifSemanal(Ejercicio, Respuesta, PercGrav)
    End Function

#End Region

#Region "Busca Tarifa Decenal"

    ''' <summary>
    ''' Ten-day table lookup, built the same way as the daily and weekly lookups.
    ''' </summary>
    <ExcelFunction(Description:="Localiza datos específicos de la Tarifa Decenal, para cálculos del ISR (Impuesto Sobre La Renta) en modo manual (periodo fijo), para los Ejercicios del 2008 al Año en CURSO o Actual", Category:="TELRARA-Buscadores",
               HelpTopic:="https://ayuda.calculo-impuestos.example/buscar-tarifas-en-periodo-decenal.html")>
    Public Function TarifaDecenal(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer,
                           <ExcelArgument(Description:="Número de respuesta esperada, en razón del Cálculo a efectuar: 1.-Para el Límite inferior, 2.-Cuota fija, 3.-El Porcentaje sobre el excedente al Límite inferior y 4.-Para el Límite superior")> ByVal Respuesta As Integer,
                               <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double
                               ) As Double
        'si parece  14,000 lo conviert4e en 14,000.01, ya que viene desde excel como "double" y le  sumo .01
        Dim UnCentavo As Double = 1 / 100
        ' The cent is added before delegation, so TarifDecenal never sees the exact cell value.
        PercGrav = PercGrav + UnCentavo

        ' Respuesta values outside 1 to 4 are not filtered here; TarifDecenal alone decides what
        ' they return.
        TarifaDecenal = TarifDecenal(Ejercicio, Respuesta, PercGrav)
    End Function

#End Region

#Region "Busca Tarifa Catorcenal"

    ''' <summary>
    ''' Fourteen-day table lookup with the same three inputs and the same one-cent nudge.
    ''' </summary>
    <ExcelFunction(Description:="Localiza datos específicos de la Tarifa Catorcenal, para cálculos del ISR (Impuesto Sobre La Renta) en modo manual (periodo fijo), para los Ejercicios del 2008 al Año en CURSO o Actual", Category:="TELRARA-Buscadores",
               HelpTopic:="https://ayuda.calculo-impuestos.example/buscar-tarifas-en-periodo-catorcenal.html")>
    Public Function TarifaCatorcenal(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer,
                           <ExcelArgument(Description:="Número de respuesta esperada, en razón del Cálculo a efectuar: 1.-Para el Límite inferior, 2.-Cuota fija, 3.-El Porcentaje sobre el excedente al Límite inferior y 4.-Para el Límite superior")> ByVal Respuesta As Integer,
                               <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double
                               ) As Double
        'si parece  14,000 lo conviert4e en 14,000.01, ya que viene desde excel como "double" y le  sumo .01
        Dim UnCentavo As Double = 1 / 100
        ' Negative incomes are nudged too; -5 becomes -4.99 before the lookup.
        PercGrav = PercGrav + UnCentavo

        ' Returns whatever TarifCatorcenal yields for the adjusted income, with no further
        ' rounding here.
        TarifaCatorcenal = TarifCatorcenal(Ejercicio, Respuesta, PercGrav)
    End Function


#End Region

#Region "Busca Tarifa Quincenal"

    ''' <summary>
    ''' Fortnight table lookup, the same pattern as the other periodic lookups.
    ''' </summary>
    <ExcelFunction(Description:="Localiza datos específicos de la Tarifa Quincenal, para cálculos del ISR (Impuesto Sobre La Renta) en modo manual (periodo fijo), para los Ejercicios del 2008 al Año en CURSO o Actual", Category:="TELRARA-Buscadores",
               HelpTopic:="https://ayuda.calculo-impuestos.example/buscar-tarifas-en-periodo-quincenal.html")>
    Public Function TarifaQuincenal(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer,
                               <ExcelArgument(Description:="Número de respuesta esperada, en razón del Cálculo a efectuar: 1.-Para el Límite inferior, 2.-Cuota fija, 3.-El Porcentaje sobre el excedente al Límite inferior y 4.-Para el Límite superior")> ByVal Respuesta As Integer,
                               <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double
                               ) As Double
        'si parece  14,000 lo conviert4e en 14,000.01, ya que viene desde excel como "double" y le  sumo .01
        Dim UnCentavo As Double = 1 / 100
        ' The nudge is a fixed 0.01 regardless of period, so it is the same absolute amount on a
        ' fortnightly table as on a daily one.
        PercGrav = PercGrav + UnCentavo

        ' Delegates with year, answer selector and adjusted income in that order.
        TarifaQuincenal = TarifQuincenal(Ejercicio, Respuesta, PercGrav)
    End Function

#End Region

#Region "Busca Tarifa Mensual"

    ''' <summary>
    ''' Monthly table lookup; unlike SpeMensual it takes a year instead of a date, so it has no
    ''' month to pass on.
    ''' </summary>
    <ExcelFunction(Description:="Localiza datos específicos de la Tarifa Mensual, para cálculos del ISR (Impuesto Sobre La Renta) en modo manual (periodo fijo), para los Ejercicios del 2008 al Año en CURSO o Actual", Category:="TELRARA-Buscadores",
               HelpTopic:="https://ayuda.calculo-impuestos.example/buscar-tarifas-en-periodo-mensual.html")>
    Public Function TarifaMensual(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer,
                                  <ExcelArgument(Description:="Número de respuesta esperada, en razón del Cálculo a efectuar: 1.-Para el Límite inferior, 2.-Cuota fija, 3.-El Porcentaje sobre el excedente al Límite inferior y 4.-Para el Límite superior")> ByVal Respuesta As Integer,
                               <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double
                               ) As Double
        'si parece  14,000 lo conviert4e en 14,000.01, ya que viene desde excel como "double" y le  sumo .01
        Dim UnCentavo As Double = 1 / 100
        ' The local PercGrav now holds the income plus one cent; nothing after this line uses the
        ' original value.
        PercGrav = PercGrav + UnCentavo

        ' TarifMensual receives the adjusted income, so the returned limit, fee or rate belongs to
        ' the row chosen for that amount.
        TarifaMensual = TarifMensual(Ejercicio, Respuesta, PercGrav)
    End Function

#End Region

#Region "Busca Tarifa Bimestral ACUMULATIVA, sólo para Causantes del RIF"
    ''' <summary>
    ''' Cumulative bimonthly lookup; it first maps the bimester name to a number, then applies the
    ''' one-cent nudge to the income and delegates with four arguments instead of three.
    ''' </summary>
    <ExcelFunction(Description:="Localiza datos específicos de la Tarifa Bimestral ACUMULATIVA, aplicable a los Causantes del Régimen de Incorporación Fiscal (RIF) para cálculos del ISR (Impuesto Sobre La Renta) en modo manual (periodos acumulativos), para los Ejercicios del 2014 al Año en CURSO o Actual", Category:="TELRARA-Buscadores",
                   HelpTopic:="https://ayuda.calculo-impuestos.example/buscar-tarifa-bimestral-para-causante-del-rif.html")>
    Public Function TarifaBimestral(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea calcular, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer,
                                    <ExcelArgument(Description:="Ingrese NOMBRE del Bimestre a calcular como Causante del RIF, para buscar la Tarifa de ISR que le corresponde en modo ACUMULADO, Ejemplo: Primer, Segundo, Tercer, Cuarto, Quinto o Sexto")> ByVal CualBimestre As String,
                                    <ExcelArgument(Description:="Ingrese SOLO el Número de Respuesta deseado, Ejemplo: 1.- El Límite inferior, 2.- La Cuota Fija, 3.- El Porcentaje aplicable o 4.- El Límite Máximo sobre la Tarifa aplicable")> ByVal Respuesta As Integer,
                                    <ExcelArgument(Description:="Ingrese el valor del INGRESO Gravable al que se buscaran los Datos de Tarifa ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal IgresoGrav As Double
                                   ) As Double
        'si parece  14,000 lo conviert4e en 14,000.01, ya que viene desde excel como "double" y le  sumo .01

        Dim Bimes As Integer
        ' Only the title-case and upper-case spellings listed are tested; with VB's default binary
        ' comparison, forms such as "primer", "Primero" or "1" match no branch.
        If CualBimestre = "Primer" Or CualBimestre = "PRIMER" Then
            ' Each matched name maps to its position, so "Tercer" or "TERCER" gives 3.
            Bimes = 1
        ElseIf CualBimestre = "Segundo" Or CualBimestre = "SEGUNDO" Then
            Bimes = 2
        ElseIf CualBimestre = "Tercer" Or CualBimestre = "TERCER" Then
            Bimes = 3
        ElseIf CualBimestre = "Cuarto" Or CualBimestre = "CUARTO" Then
            Bimes = 4
        ElseIf CualBimestre = "Quinto" Or CualBimestre = "QUINTO" Then
            Bimes = 5
        ElseIf CualBimestre = "Sexto" Or CualBimestre = "SEXTO" Then
            ' The last branch; there is no Else, so an unmatched name leaves Bimes unassigned.
            Bimes = 6
        End If

        ' Reached with Bimes = 0 when no name matched, since an Integer local starts at 0; that 0
        ' is passed on to TarifBimestral.
        Dim UnCentavo As Double = 1 / 100
        ' The income parameter keeps its name IgresoGrav; the cent is added to it as in the other
        ' lookups, e.g. 60000 becomes 60000.01.
        IgresoGrav = IgresoGrav + UnCentavo

        ' Argument order here is year, bimester, answer selector, income: Bimes goes before
        ' Respuesta, unlike the Excel argument order.
        TarifaBimestral = TarifBimestral(Ejercicio, Bimes, Respuesta, IgresoGrav)
    End Function

#End Region

#Region "Busca Tarifa Anual"

    ''' <summary>
    ''' Annual table lookup, the same pattern as the periodic lookups but on the yearly table.
    ''' </summary>
    <ExcelFunction(Description:="Localiza datos específicos de la Tarifa Anual, para cálculos del ISR (Impuesto Sobre La Renta) en modo manual (periodo fijo), para los Ejercicios del 2008 al Año en CURSO o Actual", Category:="TELRARA-Buscadores",
               HelpTopic:="https://ayuda.calculo-impuestos.example/buscar-tarifas-en-periodo-anual.html")>
    Public Function TarifaAnual(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer,
                                  <ExcelArgument(Description:="Número de respuesta esperada, en razón del Cálculo a efectuar: 1.-Para el Límite inferior, 2.-Cuota fija, 3.-El Porcentaje sobre el excedente al Límite inferior y 4.-Para el Límite superior")> ByVal Respuesta As Integer,
                               <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double
                               ) As Double
        'si parece  14,000 lo conviert4e en 14,000.01, ya que viene desde excel como "double" y le  sumo .01
        Dim UnCentavo As Double = 1 / 100
        ' The annual income also gets just one cent, not one cent per period.
        PercGrav = PercGrav + UnCentavo
        ' Delegates to TarifAnual with the nudged income; Respuesta is forwarded without range
        ' checking.
        TarifaAnual = TarifAnual(Ejercicio, Respuesta, PercGrav)
    End Function

#End Region

#Region "Busca Tarifa SIN AJUSTO para Subsidio para el Empleo"
    ''' <summary>
    ''' Subsidy-table lookup with no adjustment for days; Periodo chooses the table by code (1 daily
    ''' up to 7 annual) instead of by a separate function per period.
    ''' </summary>
    <ExcelFunction(Description:="Localiza datos específicos del Subsidio para el Empleo, sobre las Tarifa del Periodo Nominal solicitado, para el cálculos del ISR (Impuesto Sobre La Renta) sin ajustes, para los Ejercicios del 2008 al Año en CURSO o Actual", Category:="TELRARA-Buscadores",
                   HelpTopic:="https://ayuda.calculo-impuestos.example/buscar-tarifas-de-subsidio-para-el-empleo-1.html")>
    Public Function TarifaSubsParaEmp(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer,
                                  <ExcelArgument(Description:="Ingrese el Número de Periodo Nominal de Tarifa que desea buscar, (Formato numérico) 1.-Diaria, 2.-Semanal, 3.-Decenal, 4.-Catorcenal, 5.-Quincenal, 6.-Mensual, 7.-Anual")> ByVal Periodo As Integer,
                               <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double
                                      ) As Double
        'si parece  14,000 lo conviert4e en 14,000.01, ya que viene desde excel como "double" y le  sumo .01
        Dim UnCentavo As Double = 1 / 100
        ' The cent is added before the lookup, as with the ISR tables.
        PercGrav = PercGrav + UnCentavo

        ' Periodo is forwarded unchecked, so a code such as 0 or 8 reaches TarifSubsParaEmp
        ' unchanged.
        TarifaSubsParaEmp = TarifSubsParaEmp(Ejercicio, Periodo, PercGrav)
    End Function

#End Region

#Region "Busca Tarifa CON AJUSTO para Subsidio para el Empleo"
    ''' <summary>
    ''' Like TarifaSubsParaEmp but with a fourth argument, the days worked in the period, which
    ''' TarifSubsParaEmpAj receives to adjust the table values.
    ''' </summary>
    <ExcelFunction(Description:="Localiza y AJUSTA los datos específicos del Subsidio para el Empleo, sobre las Tarifa del Periodo Nominal solicitado, para el cálculos del ISR (Impuesto Sobre La Renta) los ajusta en base a los días laborados, para los Ejercicios del 2008 al Año en CURSO o Actual", Category:="TELRARA-Buscadores",
                   HelpTopic:="https://ayuda.calculo-impuestos.example/buscar-tarifas-de-subsidio-para-el-empleo-ajustada.html")>
    Public Function TarifaSubsParaEmpAj(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer,
                                  <ExcelArgument(Description:="Ingrese el Número de Periodo Nominal de Tarifa que desea buscar, (Formato numérico) 1.-Diaria, 2.-Semanal, 3.-Decenal, 4.-Catorcenal, 5.-Quincenal, 6.-Mensual, 7.-Anual")> ByVal Periodo As Integer,
                               <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double,
                               <ExcelArgument(Description:="Ingrese el Número de días laborales que se usaran como base del cálculo dentro del Periodo Nominal o señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasPeriodo As Double
                               ) As Double
        'si parece  14,000 lo conviert4e en 14,000.01, ya que viene desde excel como "double" y le  sumo .01
        Dim UnCentavo As Double = 1 / 100
        ' Only the income is nudged; DiasPeriodo is passed exactly as entered, fractions included.
        PercGrav = PercGrav + UnCentavo

        ' Argument order is year, period code, adjusted income, days; the days value is not
        ' checked against the period's length here.
        TarifaSubsParaEmpAj = TarifSubsParaEmpAj(Ejercicio, Periodo, PercGrav, DiasPeriodo)
    End Function

#End Region

#End Region

#Region "GENERADOR DE TABLA DE SUBSIDIO PARA EL EMPLEO"
    ''' <summary>
    ''' Takes the same three inputs as TarifaSubsParaEmp but delegates to TablaSubsParaEmp, which
    ''' receives the period code and the nudged income.
    ''' </summary>
    <ExcelFunction(Description:="Localiza datos del Límite máximo del Ingreso Gravable específico, En la Tarifa del Subsidio para el Empleo, sobre el Periodo Nominal solicitado, para el cálculos del ISR (Impuesto Sobre La Renta) sin ajustes, para los Ejercicios del 2008 al Año en CURSO o Actual", Category:="TELRARA-Buscadores",
                   HelpTopic:="https://ayuda.calculo-impuestos.example/generar-tabla-de-subsidio-para-el-empleo.html")>
    Public Function TablaDeSubsParaElEmp(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea buscar, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal Ejercicio As Integer,
                                  <ExcelArgument(Description:="Ingrese el Número de Periodo Nominal de Tarifa que desea buscar, (Formato numérico) 1.-Diaria, 2.-Semanal, 3.-Decenal, 4.-Catorcenal, 5.-Quincenal, 6.-Mensual, 7.-Anual")> ByVal Periodo As Integer,
                               <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se buscaran los datos de Tarifa ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal PercGrav As Double
                               ) As Double

        'si parece  14,000 lo conviert4e en 14,000.01, ya que viene desde excel como "double" y le  sumo .01
        Dim UnCentavo As Double = 1 / 100
        ' The same one-cent nudge as the lookups, so this function and TarifaSubsParaEmp see the
        ' same adjusted income for equal cell values.
        PercGrav = PercGrav + UnCentavo

        ' Returns TablaSubsParaEmp's value unchanged; year and period code reach it exactly as
        ' typed in Excel.
        TablaDeSubsParaElEmp = TablaSubsParaEmp(Ejercicio, Periodo, PercGrav)
    End Function
#End Region

#End Region

End Module
