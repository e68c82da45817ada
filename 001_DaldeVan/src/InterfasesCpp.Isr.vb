' Exposes payroll income-tax calculations as Excel worksheet functions through ExcelDna
' attributes, so each public function becomes a callable formula with its own category and
' argument help. Every function is a thin wrapper: it turns cell arguments into the plain numbers
' a routine in the same module expects, and the value that routine returns becomes the cell
' result. The two functions with social-welfare benefits split FechaDeseada into year, month and
' day and map the historic area letter to 1, 2 or 3. The RIF function maps a bimester name to 1
' through 6, the period and annual functions forward year, amount and days unchanged, and
' IsrDiario alone does arithmetic, averaging income per day before the tariff lookup and scaling
' the tax back up. Some wrappers call LasUtilerias.ValidaUsuario before doing anything else and
' the rest go straight to their calculation.
Imports ExcelDna.Integration

Partial Public Module InterfasesCpp


    '--------------------------
    'Calculos ISR anual+prevsoc
    '--------------------------

    <ExcelFunction(Description:="Ajusta el ISR de cualquier Periodo antes del último; dentro del Ejercicio Anual, tomando como base de cálculo, los Ingresos gravables, el ISR y el Subsidio para el empleo YA causados y acumulados en Periodos anteriores, calcula la parte gravable de las Prestaciones de Previsión Social",
    Category:="TELRARA-Impuestos", HelpTopic:="https://ayuda.example/ajuste-en-periodos-del-ejercicio-con-pps.html")>
    Function IsrAPerAnualMasPrevSoc(<ExcelArgument(Description:="Ingrese la Fecha que desea calcular, para utilizar la Tarifa de ISR, SPE, SMGZ o UMA correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> FechaDeseada As DateTime,
                                      <ExcelArgument(Description:="Número del Cálculo: 1-Base Gravable Periodo, 2-Prev. Soc. Grav. Periodo, 3-Perc. Grav. Periodo, 4-Impuesto Periodo, 5-Subsidio Periodo, 6-Ajuste al Periodo, 7-Salario Mínimo del área, 8-Limite de Exención Mensual")> Resultado As Integer,
                                      <ExcelArgument(Description:="La LETRA del Área Geográfica HISTORICA que aplicará para el Salario Mínimo correspondiente: ""A"", ""B"" o ""C"" (Al área historica se le está considerando y aplicando el estado ACTUAL de las Homologaciones ocurridas desde 2012)")> AreaGeogHistorica As String,
                                      <ExcelArgument(Description:="Indique los días acumulados hasta el Periodo a ajustar, en los que el Monto de la Percepción gravable y de la Previsión Social, deberá ser el Total de la acumulada y aplicada dentro del Ejercicio Anual (y que NO sea el último Periodo dentro del Ejercicio)")> DiasLaborAcum As Double,
                                      <ExcelArgument(Description:="Ingrese el Monto del Salario Diario Nominal que le corresponda al Trabajador(a), que será la base de cálculo para los Ingresos Ordinarios del Periodo a calcular")> SalarioDiario As Double,
                                      <ExcelArgument(Description:="Ingrese el Monto de la Previsión Social hasta el último Periodo acumulado a la que se le establecerá la base gravable del Periodo a calcular, si le fuera aplicable")> PrevSocTotalPerAcum As Double,
                                      <ExcelArgument(Description:="Ingrese el Monto de los Otros Ingresos acumulados y Gravados del Periodo a los que se le establecerá la base gravable del Periodo a calcular, si le fueran aplicables")> OtrosIngGravAcum As Double) As Double

        'Normaliza inputs
        Dim Ejercicio = Year(FechaDeseada)
        ' Year, Month and Day from the Visual Basic runtime take only the calendar parts of
        ' FechaDeseada, so any time of day in the cell has no effect on which tariff, minimum wage
        ' or UMA the routine selects.
        Dim Mes = Month(FechaDeseada)
        Dim Dia = Day(FechaDeseada)
        ' AreaGeogSMG is an Integer, so it starts at 0 and stays 0 for any text other than a
        ' single A, B or C. That includes an empty cell, a padded " A" or a full area name. No
        ' error is raised for such input; the 0 is forwarded like a valid area.
        Dim AreaGeogSMG As Integer

        ' Both the uppercase and lowercase letter are listed so that either spelling picks the
        ' same area number. VB's Or evaluates both comparisons, which costs nothing here because
        ' string equality has no side effects.
        If AreaGeogHistorica = "A" Or AreaGeogHistorica = "a" Then
            AreaGeogSMG = 1
        ElseIf AreaGeogHistorica = "B" Or AreaGeogHistorica = "b" Then
            AreaGeogSMG = 2
        ElseIf AreaGeogHistorica = "C" Or AreaGeogHistorica = "c" Then
            AreaGeogSMG = 3
        End If

        ' All arguments are positional, so their order must match the parameter order of
        ' IsrPerAnualMasPrevSoc exactly. Resultado is forwarded untouched, which means the choice
        ' among the eight outputs listed in its description is made inside that routine.
        ' Out-of-range values are not filtered here.
        Return IsrPerAnualMasPrevSoc(Ejercicio, Mes, Dia, Resultado, AreaGeogSMG, DiasLaborAcum, SalarioDiario, PrevSocTotalPerAcum, OtrosIngGravAcum)

    End Function


    ''' <summary>
    ''' Last-period counterpart of IsrAPerAnualMasPrevSoc. It receives amounts accumulated in
    ''' earlier periods (taxable income, social-welfare total and its taxable part) alongside the
    ''' final period's days, salary, social welfare and other taxable income. Its description ties
    ''' it to results of IsrAPerAnualMasPrevSoc, but nothing in this wrapper checks where the
    ''' accumulated values came from; they are forwarded exactly as entered.
    ''' </summary>
    <ExcelFunction(Description:="Ajusta el ISR del ULTIMO Periodo dentro del Ejercicio, con base secuencial en los resultados de la Función ""IsrAPerAnualMasPrevSoc"", Ingresos gravables, ISR y SPE causados y acumulados de Periodos anteriores, recalcula las Prestaciones de PS",
                  Category:="TELRARA-Impuestos", HelpTopic:="https://ayuda.example/ajuste-del-ultimo-periodo-del-ejercicio-con-pps.html")>
    Function IsrAlAjusAnualMasPrevSoc(<ExcelArgument(Description:="Ingrese la Fecha que desea calcular, para utilizar la Tarifa de ISR, SPE, SMGZ o UMA correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> FechaDeseada As DateTime,
                                      <ExcelArgument(Description:="Número del Cálculo: 1-Base Gravable Periodo, 2-Prev. Soc. Grav. Periodo, 3-Perc. Grav. Periodo, 4-ISR ult. Per. Ajustado, 5-SPE ult. Per. Ajust, 6-Ajuste al último Per., 7-Salario Mínimo área, 8-Limite de Exención Anual")> Resultado As Integer,
                                      <ExcelArgument(Description:="La LETRA del Área Geográfica HISTORICA que aplicará para el Salario Mínimo correspondiente: ""A"", ""B"" o ""C"" (Al área historica se le está considerando y aplicando el estado ACTUAL de las Homologaciones ocurridas desde 2012)")> AreaGeogHistorica As String,
                                      <ExcelArgument(Description:="Indique los días acumulados hasta el Periodo a ajustar, en los que el Monto de la Percepción gravable y de la Previsión Social, deberá ser el Total de la acumulada y aplicada dentro del Ejercicio")> DiasLaborAcum As Double,
                                      <ExcelArgument(Description:="Ingrese el Monto de los Ingresos gravables acumulados en los días de Periodos anteriores en el Ejercicio, a los que se ajustaran las Percepciones gravables del último Periodo a ser ajustado dentro del mismo Ejercicio")> IngGravAcum As Double,
                                      <ExcelArgument(Description:="Ingrese la Previsión Social Acumulada en los días de Periodos anteriores en el Ejercicio, a los que YA le fue calculada su parte gravable, para ajustar las Percepciones gravables del último Periodo dentro del Ejercicio")> PrevSocAcum As Double,
                                      <ExcelArgument(Description:="Ingrese el Monto de la Previsión Social GRAVABLE Acumulada en los días de Periodos anteriores en el Ejercicio, para ajustar con las Percepciones gravables del último Periodo dentro del mismo Ejercicio")> PrevSocGravAcum As Double,
                                      <ExcelArgument(Description:="Indique los días del Periodo a ajustar, en los que la Percepción gravable deberá ser acumulada y ajustada dentro del Ejercicio (LOS DEL ULTIMO Periodo dentro del Ejercicio)")> DiasLaborPer As Double,
                                      <ExcelArgument(Description:="Ingrese el Monto del Salario Diario Nominal que le corresponda al Trabajador(a), que será la base de cálculo para los Ingresos Ordinarios del Periodo a calcular")> SalarioDiario As Double,
                                      <ExcelArgument(Description:="Ingrese el Monto de la Previsión Social del Periodo a la que se le establecerá la base gravable del Periodo a calcular, si le fuera aplicable")> PrevSocTotalPer As Double,
                                      <ExcelArgument(Description:="Ingrese el Monto de los Otros Ingresos acumulados y Gravados del Periodo a los que se le establecerá la base gravable del Periodo a calcular, si le fueran aplicables")> OtrosIngGravPer As Double) As Double


        ' The call comes before any argument is read, so it runs on every recalculation of the
        ' cell, including recalculations whose later arguments are empty or invalid.
        LasUtilerias.ValidaUsuario()

        'Normaliza
        Dim Ejercicio = Year(FechaDeseada)
        ' Same calendar split as in IsrAPerAnualMasPrevSoc; only the date part of the cell
        ' matters.
        Dim Mes = Month(FechaDeseada)
        Dim Dia = Day(FechaDeseada)
        ' Like its twin above, it defaults to 0 when the letter is not recognised.
        Dim AreaGeogSMG As Integer

        ' Same letter-to-number mapping as in IsrAPerAnualMasPrevSoc. Both copies must be kept in
        ' step, or the same sheet letter would reach the two calculation routines as different
        ' area numbers and the two halves of an annual adjustment would use different minimum
        ' wages.
        If AreaGeogHistorica = "A" Or AreaGeogHistorica = "a" Then
            AreaGeogSMG = 1
        ElseIf AreaGeogHistorica = "B" Or AreaGeogHistorica = "b" Then
            AreaGeogSMG = 2
        ElseIf AreaGeogHistorica = "C" Or AreaGeogHistorica = "c" Then
            AreaGeogSMG = 3
        End If

        ' Thirteen arguments are passed positionally. DiasLaborAcum, IngGravAcum, PrevSocAcum and
        ' PrevSocGravAcum describe earlier periods, while DiasLaborPer, SalarioDiario,
        ' PrevSocTotalPer and OtrosIngGravPer describe the period being adjusted. Swapping any
        ' pair of same-typed arguments would compile silently and give wrong figures.
        Return IsrAjusAnualMasPrevSoc(Ejercicio, Mes, Dia, Resultado, AreaGeogSMG, DiasLaborAcum, IngGravAcum, PrevSocAcum, PrevSocGravAcum, DiasLaborPer, SalarioDiario, PrevSocTotalPer, OtrosIngGravPer)

    End Function


    ''' <summary>
    ''' Unlike the other per-period wrappers, this one takes DiasDeCalculo as an Integer and
    ''' computes the tax itself instead of forwarding the day count. It looks up the tariff for the
    ''' average daily income and multiplies by the days. For example, PercGrav 3000 over 10 days
    ''' gives IngresoDiario 300, IsrDiar is asked for the tax on 300, and that one-day amount times
    ''' 10 is returned.
    ''' </summary>
    <ExcelFunction(Description:="Calcula el ISR (Impuesto Sobre La Renta) en retenciones sobre la Tarifa Diaria, en función de la cantidad de el trabajo y días de realizado y no de días laborados, para los Ejercicios del 2008 al Año en CURSO o Actual, calculado en días",
    Category:="TELRARA-Impuestos", HelpTopic:="https://ayuda.example/isr-por-ingreso-diario.html")>
    Function IsrDiario(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea calcular, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> Ejercicio As Integer,
                       <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se Calculara el Impuesto ó señale la Celda que lo contiene, con el puntero de Mouse")> PercGrav As Double,
                       <ExcelArgument(Description:="Ingrese el Número de días (1 - 365) en los que se obtuvo el Ingreso ó señale la Celda que contiene el dato, con el puntero de Mouse")> DiasDeCalculo As Integer) As Double


        ' Holds PercGrav divided by DiasDeCalculo. VB's / operator always yields a Double, so 1000
        ' over 3 days gives 333.33… rather than a truncated 333.
        Dim IngresoDiario As Double
        ' Tax for a single average day, exactly as IsrDiar returns it for the year and daily
        ' income.
        Dim IsrDelDia As Double


        'Calcula el Ingreso diario a sobre el Total del Ingreso Gravable de los días de Calculo para ISR de Días
        IngresoDiario = PercGrav / DiasDeCalculo

        'Calcula el Impuesto a retener considerando el ingreso promedio diario
        IsrDelDia = IsrDiar(Ejercicio, IngresoDiario)

        ' Multiplying by the same day count that divided the income turns the one-day tax back
        ' into the total for the whole span. When DiasDeCalculo is 0, the division above gives
        ' Infinity (or NaN when PercGrav is also 0) instead of raising an error, and that value is
        ' what IsrDiar receives.
        Return IsrDelDia * DiasDeCalculo

    End Function


    ''' <summary>
    ''' Forwards year, taxable amount and days unchanged to IsrSemana. DiasDeCalculo is a Double, so
    ''' partial days are accepted. The 1 to 7 range in the argument help is not checked here, so any
    ''' day count reaches the routine.
    ''' </summary>
    <ExcelFunction(Description:="Calcula el ISR (Impuesto Sobre La Renta) por retenciones  sobre la Tarifa Semanal aplicable a pagos sobre periodos de hasta 7 días, y por los Ejercicios de 2008 al Año en CURSO o Actual",
                  Category:="TELRARA-Impuestos", HelpTopic:="https://ayuda.example/isr-por-ingreso-semanal.html")>
    Function IsrSemanal(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea calcular, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> Ejercicio As Integer,
                       <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se Calculara el Impuesto ó señale la Celda que lo contiene, con el puntero de Mouse")> PercGrav As Double,
                       <ExcelArgument(Description:="Ingrese el Número de días (1 – 7) en los que se obtuvo el Ingreso ó señale la Celda que contiene el dato, con el puntero de Mouse")> DiasDeCalculo As Double) As Double

        ' Runs before the calculation, so the check happens on every recalculation of a weekly
        ' cell.
        LasUtilerias.ValidaUsuario()

        ' The argument order (year, amount, days) is the same one the decenal, catorcenal,
        ' quincenal and monthly wrappers use for their routines.
        Return IsrSemana(Ejercicio, PercGrav, DiasDeCalculo)

    End Function


    ''' <summary>
    ''' Ten-day variant. It has no ValidaUsuario call and passes its three arguments straight to
    ''' IsrDecena without range checks; the day count may be fractional.
    ''' </summary>
    <ExcelFunction(Description:="Calcula el ISR (Impuesto Sobre La Renta) por retenciones  sobre la Tarifa Decenal aplicable a pagos sobre periodos de hasta 10 días, y por los Ejercicios de 2008 al Año en CURSO o Actual",
                  Category:="TELRARA-Impuestos", HelpTopic:="https://ayuda.example/isr-por-ingreso-decenal.html")>
    Function IsrDecenal(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea calcular, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> Ejercicio As Integer,
                       <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se Calculara el Impuesto ó señale la Celda que lo contiene, con el puntero de Mouse")> PercGrav As Double,
                       <ExcelArgument(Description:="Ingrese el Número de días (1 – 10) en los que se obtuvo el Ingreso ó señale la Celda que contiene el dato, con el puntero de Mouse")> DiasDeCalculo As Double) As Double

        ' Whatever IsrDecena returns, including for zero or negative days, goes to the cell
        ' unchanged.
        Return IsrDecena(Ejercicio, PercGrav, DiasDeCalculo)

    End Function


    ''' <summary>
    ''' Fourteen-day variant. Its description speaks of an adjusted tariff, but this wrapper only
    ''' forwards year, amount and days; any adjustment for 14-day periods happens inside
    ''' IsrCatorcena.
    ''' </summary>
    <ExcelFunction(Description:="Calcula el ISR (Impuesto Sobre La Renta) por retenciones  sobre la Tarifa AJUSTADA, cuando hagan pagos que correspondan a un periodo de 14 días, correspondiente a los Ejercicios de 2008 al Año en CURSO o Actual",
                   Category:="TELRARA-Impuestos", HelpTopic:="https://ayuda.example/isr-por-ingreso-catorcenal.html")>
    Function IsrCatorcenal(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea calcular, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> Ejercicio As Integer,
                       <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se Calculara el Impuesto ó señale la Celda que lo contiene, con el puntero de Mouse")> PercGrav As Double,
                       <ExcelArgument(Description:="Ingrese el Número de días (1 – 14) en los que se obtuvo el Ingreso ó señale la Celda que contiene el dato, con el puntero de Mouse")> DiasDeCalculo As Double) As Double

        ' The check runs before delegation, as in the weekly and monthly wrappers.
        LasUtilerias.ValidaUsuario()

        ' The three arguments are forwarded in the same order they arrive from the cell.
        Return IsrCatorcena(Ejercicio, PercGrav, DiasDeCalculo)


    End Function


    ''' <summary>
    ''' Half-month variant. Its day count is a Double so that the fractional 15.2083 named in its
    ''' help can be entered. No range check or ValidaUsuario call is made before IsrQuincena.
    ''' </summary>
    <ExcelFunction(Description:="Calcula el ISR (Impuesto Sobre La Renta) por retenciones  sobre la Tarifa Quincenal aplicable a pagos sobre periodos de hasta 15.2083 días, y por los Ejercicios de 2008 al Año en CURSO o Actual",
                  Category:="TELRARA-Impuestos", HelpTopic:="https://ayuda.example/isr-por-ingreso-quincenal.html")>
    Function IsrQuincenal(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea calcular, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> Ejercicio As Integer,
                       <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se Calculara el Impuesto ó señale la Celda que lo contiene, con el puntero de Mouse")> PercGrav As Double,
                       <ExcelArgument(Description:="Ingrese el Número de días (1 – 15.2083) en los que se obtuvo el Ingreso ó señale la Celda que contiene el dato, con el puntero de Mouse")> DiasDeCalculo As Double) As Double

        ' The result comes straight from IsrQuincena with no rounding here.
        Return IsrQuincena(Ejercicio, PercGrav, DiasDeCalculo)

    End Function


    ''' <summary>
    ''' Monthly variant. Its day count is a Double so that the fractional 30.4 named in its help can
    ''' be entered and passed unchanged to IsrMens.
    ''' </summary>
    <ExcelFunction(Description:="Calcula el ISR (Impuesto Sobre La Renta) por retenciones  sobre la Tarifa Mensual aplicable a pagos sobre periodos de hasta 30.4 días, y por los Ejercicios de 2008 al Año en CURSO o Actual",
                  Category:="TELRARA-Impuestos", HelpTopic:="https://ayuda.example/spe-para-isr-mensual.html")>
    Function IsrMensual(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea calcular, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> Ejercicio As Integer,
                       <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se Calculara el Impuesto ó señale la Celda que lo contiene, con el puntero de Mouse")> PercGrav As Double,
                       <ExcelArgument(Description:="Ingrese el Número de días (1 – 30.4) en los que se obtuvo el Ingreso ó señale la Celda que contiene el dato, con el puntero de Mouse")> DiasDeCalculo As Double) As Double

        ' The check runs on every recalculation, before the monthly routine is called.
        LasUtilerias.ValidaUsuario()

        ' No rounding or range check is applied to year, amount or days before the call.
        Return IsrMens(Ejercicio, PercGrav, DiasDeCalculo)

    End Function


    '----------------------------
    'Para Regimen de Incorporación Fiscal (RIF)
    '--------------------------------------------

    <ExcelFunction(Description:="Calcula el ISR (Impuesto Sobre La Renta) aplicable a Causantes del Régimen de Incorporación Fiscal (RIF) sobre la Tarifa Bimestral, el Impuesto CAUSADO a pagos Provisionales sobre los Ejercicios de 2014 al Año en CURSO o Actual",
                   Category:="TELRARA-Impuestos", HelpTopic:="https://ayuda.example/isr-bimestral-para-causante-del-rif.html")>
    Function IsrBimestralRIF(<ExcelArgument(Description:="Ingrese Número del Año ó VIGENCIA en el que se encuentra tributando como Causante del RIF, para utilizar la REDUCCIÓN del ISR correspondiente ó señale la Celda que lo contiene, con el puntero de Mouse")> TributAnual As Integer,
                             <ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea calcular, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> Ejercicio As Integer,
                             <ExcelArgument(Description:="Ingrese NOMBRE del Bimestre a calcular como Causante del RIF, para buscar la Tarifa de ISR que le corresponde en modo ACUMULADO, Ejemplo: Primer, Segundo, Tercer, Cuarto, Quinto o Sexto")> CualBimestre As String,
                             <ExcelArgument(Description:="Ingrese SOLO el Número de Respuesta deseado, Ejemplo: 1.- Impuesto aplicable, 2.- Tasa de Reducción, 3.- Reduccion del Impuesto o 4.- Impuesto real a CARGO")> Respuesta As Integer,
                             <ExcelArgument(Description:="Ingrese el valor del INGRESO Gravable a la que se Calculara el Impuesto ó señale la Celda que lo contiene, con el puntero de Mouse")> IgresoGrav As Double) As Double
        ' Integer, so it stays 0 when CualBimestre matches none of the six names; that 0 is
        ' forwarded to IsrBimestreRIF without an error.
        Dim Bimestre As Integer

        ' The check comes before the bimester name is parsed, so it runs even when the name is
        ' unrecognised.
        LasUtilerias.ValidaUsuario()

        ' Matching is exact and limited to a title-case or all-uppercase spelling. "Tercer" or
        ' "TERCER" gives 3, while "tercer", "Tercero" or "3" leaves Bimestre at 0. The names
        ' follow the ordinal forms listed in the argument help.
        If CualBimestre = "Primer" Or CualBimestre = "PRIMER" Then
            Bimestre = 1
        ElseIf CualBimestre = "Segundo" Or CualBimestre = "SEGUNDO" Then
            Bimestre = 2
        ElseIf CualBimestre = "Tercer" Or CualBimestre = "TERCER" Then
            Bimestre = 3
        ElseIf CualBimestre = "Cuarto" Or CualBimestre = "CUARTO" Then
            Bimestre = 4
        ElseIf CualBimestre = "Quinto" Or CualBimestre = "QUINTO" Then
            Bimestre = 5
        ElseIf CualBimestre = "Sexto" Or CualBimestre = "SEXTO" Then
            Bimestre = 6
        End If


        ' TributAnual, Ejercicio, Respuesta and IgresoGrav are forwarded as entered. Respuesta
        ' picks among the four outputs named in its help inside IsrBimestreRIF, and only the
        ' bimester name is converted here.
        Return IsrBimestreRIF(TributAnual, Ejercicio, Bimestre, Respuesta, IgresoGrav)

    End Function


    '-----------------------
    'Calculos ISR cuando se presenta el sueldo mensual y no así los dias laborados
    '-----------------------
    <ExcelFunction(Description:="Ajusta el ISR de cualquier último Periodo; dentro de un Mes, tomando como base de cálculo, los Ingresos gravables, el ISR y el Subsidio para el empleo YA causados y acumulados en Periodos anteriores, NO calcula Prestaciones de Previsión Social",
                   Category:="TELRARA-Impuestos", HelpTopic:="https://ayuda.example/ajuste-al-ultimo-periodo-del-mes.html")>
    Function IsrAjustePerMens(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea calcular, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> Ejercicio As Integer,
                              <ExcelArgument(Description:="Número del Cálculo: 1-La Percepción Gravable Mes, 2-Días de Cálculo Mes, 3-Impuesto Mensual, 4-Subsidio Del Mes, 5-Ajuste del Mes, 6-ISR Ajustado último Periodo, 7-SPE Ajustado último Periodo, 8-Ajuste del último Periodo")> Resultado As Integer,
                              <ExcelArgument(Description:="Indique los días acumulados en Periodos anteriores, en los que la Percepción gravable fue acumulada dentro del Mes")> DiasAcumPer As Double,
                              <ExcelArgument(Description:="Indique la Percepción gravable acumulada en Periodos anteriores, a la que YA le fueron causados y aplicados el ISR y SPE correspondientes, dentro del Mes")> PercGravAcumPer As Double,
                              <ExcelArgument(Description:="Ingrese el Monto del ISR CAUSADO y acumulado en Periodos anteriores, que le corresponde a los Ingresos gravables acumulados dentro del Mes")> IsrCausAcumPer As Double,
                              <ExcelArgument(Description:="Ingrese el Monto del SPE (Subsidio) APLICADO y acumulado en Periodos anteriores, que le corresponde a los Ingresos gravables acumulados dentro del Mes")> SpeAplicAcumPer As Double,
                              <ExcelArgument(Description:="Indique los días del último Periodo a ajustar, en los que la Percepción gravable deberá ser acumulada y ajustada dentro del Mes")> DiasUltimPer As Double,
                              <ExcelArgument(Description:="Ingrese la Percepción gravable que deberá ser acumulada y ajustada dentro del Mes y que corresponde a los días del último Periodo a ajustar")> PercGravUltimPer As Double,
                              <ExcelArgument(Description:="Ingrese algún Otro Ingreso Gravable del Periodo a ajustar y que NO corresponda a Salarios; por ejemplo: Comisiones")> OtrosIngGravPer As Double) As Double

        ' Forwards its nine arguments positionally to IsrAjustPerMens. The four earlier-period
        ' values (days, taxable income, tax caused, subsidy applied) come first, followed by the
        ' last period's days, salary income and other taxable income. Resultado selects among the
        ' eight outputs inside the routine, and no ValidaUsuario call is made.
        Return IsrAjustPerMens(Ejercicio, Resultado, DiasAcumPer, PercGravAcumPer, IsrCausAcumPer, SpeAplicAcumPer, DiasUltimPer, PercGravUltimPer, OtrosIngGravPer)

    End Function


    '---------------------------
    'Para los calculos con la Tablas de ISR anuales, por días de cálculo
    '---------------------------
    <ExcelFunction(Description:="Calcula el ISR (Impuesto Sobre La Renta) por retenciones  sobre la Tarifa Anual, aplicable a pagos en los Ejercicios de 2008 al Año en CURSO o Actual y en periodos específicos ó hasta de 365 días",
                  Category:="TELRARA-Impuestos", HelpTopic:="https://ayuda.example/isr-por-ingreso-anual.html")>
    Function IsrAnual(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea calcular, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> Ejercicio As Integer,
                       <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable a la que se Calculara el Impuesto ó señale la Celda que lo contiene, con el puntero de Mouse")> PercGrav As Double,
                       <ExcelArgument(Description:="Ingrese el Número de días (1 - 366) en los que se obtuvo el Ingreso ó señale la Celda que contiene el dato, con el puntero de Mouse")> DiasDeCalculo As Double) As Double


        ' The check runs before the annual-tariff calculation on every recalculation.
        LasUtilerias.ValidaUsuario()

        ' The day count is a Double and is passed unchanged, so a partial year such as 181 days or
        ' a 366-day year reaches IsrEjercAn with no clamp here.
        Return IsrEjercAn(Ejercicio, PercGrav, DiasDeCalculo)

    End Function


    ''' <summary>
    ''' Annual counterpart of IsrAjustePerMens. It takes the same nine arguments in the same order,
    ''' but they describe the fiscal year rather than a month. It has no ValidaUsuario call, and
    ''' swapping the two wrappers would change only which routine receives the data.
    ''' </summary>
    <ExcelFunction(Description:="Ajusta el ISR de cualquier último Periodo; dentro del Ejercicio, tomando como base de cálculo, los Ingresos gravables, el ISR y el Subsidio para el empleo YA causados y acumulados en Periodos anteriores, NO calcula Prestaciones de Previsión Social",
                  Category:="TELRARA-Impuestos", HelpTopic:="https://ayuda.example/ajuste-anual-del-ejercicio-incompleto.html")>
    Function IsrAjustePerEjerc(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea calcular, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> Ejercicio As Integer,
                              <ExcelArgument(Description:="Número del Cálculo: 1-La Percepción Grav. Ejercicio, 2-Días de Cálculo Ejercicio, 3-ISR Anual, 4-SPE Anualizado, 5-Ajuste del Ejercicio, 6-ISR Ajustado último Periodo, 7-SPE Ajustado último Per., 8-Ajuste del último Periodo")> Resultado As Integer,
                              <ExcelArgument(Description:="Indique los días acumulados en Periodos anteriores, en los que la Percepción gravable fue acumulada dentro del Ejercicio")> DiasAcumPer As Double,
                              <ExcelArgument(Description:="Indique la Percepción gravable acumulada en Periodos anteriores, a la que YA le fueron causados y aplicados el ISR y SPE correspondientes, dentro del Ejercicio")> PercGravAcumPer As Double,
                              <ExcelArgument(Description:="Ingrese el Monto del ISR CAUSADO y acumulado en Periodos anteriores, que le corresponde a los Ingresos gravables acumulados dentro del Ejercicio")> IsrCausAcumPer As Double,
                              <ExcelArgument(Description:="Ingrese el Monto del SPE (Subsidio) APLICADO y acumulado en Periodos anteriores, que le corresponde a los Ingresos gravables acumulados dentro del Ejercicio")> SpeAplicAcumPer As Double,
                              <ExcelArgument(Description:="Indique los días del último Periodo a ajustar, en los que la Percepción gravable deberá ser acumulada y ajustada dentro del Ejercicio")> DiasUltimPer As Double,
                              <ExcelArgument(Description:="Ingrese la Percepción gravable que deberá ser acumulada y ajustada dentro del Ejercicio y que corresponde a los días del último Periodo a ajustar")> PercGravUltimPer As Double,
                              <ExcelArgument(Description:="Ingrese algún Otro Ingreso Gravable del Periodo a ajustar y que NO corresponda a Salarios; por ejemplo: Comisiones")> OtrosIngGravPer As Double) As Double

        ' All nine values are forwarded positionally, so their order must match IsrAjustPerEjerc's
        ' parameters. Resultado is not range-checked here.
        Return IsrAjustPerEjerc(Ejercicio, Resultado, DiasAcumPer, PercGravAcumPer, IsrCausAcumPer, SpeAplicAcumPer, DiasUltimPer, PercGravUltimPer, OtrosIngGravPer)

    End Function


    ''' <summary>
    ''' Full-year adjustment. It takes the year's taxable income and days worked, the tax withheld,
    ''' the subsidy applied and the maximum subsidy allowed for the year. Resultado picks one of
    ''' five outputs, from annual tax to the final amount owed or in favour, and that choice is made
    ''' inside IsrAjustAnual.
    ''' </summary>
    <ExcelFunction(Description:="Calcula el Ajuste Anual sobre Sueldos y Salarios del Ejercicio 2008 al Año en CURSO o Actual, detecta el Impuesto real sobre los días laborados desde Uno (1) hasta los del Ejercicio (365 días)",
                   Category:="TELRARA-Impuestos", HelpTopic:="https://ayuda.example/ajuste-anual-del-ejercicio-completo.html")>
    Function IsrAjusteAnual(<ExcelArgument(Description:="Ingrese el Año ó Ejercicio que desea calcular, para utilizar la Tarifa correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> Ejercicio As Integer,
                            <ExcelArgument(Description:="Número de Resultado  deseado o del Cálculo efectuado: 1.-ISR Anual, 2.-Diferencia sobre ISR, 3.-Subsidio Acreditable, 4.-Subsidio No Acreditable, 5.-Ajuste del ISR a Cargo (Favor)")> Resultado As Integer,
                            <ExcelArgument(Description:="Ingrese el valor de la Percepción Gravable para ISR y para calcular el Subsidio Para el Empleo máximo anual, ó señale la Celda que lo contiene, con el puntero de Mouse")> PercGrav As Double,
                            <ExcelArgument(Description:="Ingrese el Número de días (1 – 365) en los que se obtuvo el Ingreso gravable ó señale la Celda que contiene el dato, con el puntero de Mouse")> DiasDeCalculo As Double,
                            <ExcelArgument(Description:="Ingrese el monto total del Impuesto retenido (ISR) en el Ejercicio ó el acumulado por TODOS los días laborados en el mismo")> ISRretenido As Double,
                            <ExcelArgument(Description:="Ingrese el monto total del Subsidio (SPE) aplicado en el Ejercicio ó el acumulado por TODOS los días laborados en el mismo")> SPEaplicado As Double,
                            <ExcelArgument(Description:="Ingrese el monto total del Subsidio (SPE) MAXIMO AUTORIZADO y CALCULADO para el Ejercicio (NO el acumulado) por TODOS los días laborados en el mismo")> SPEmaximAnual As Double) As Double

        ' The check runs before any annual adjustment is computed.
        LasUtilerias.ValidaUsuario()

        ' The seven arguments are forwarded in declaration order. SPEmaximAnual must be the year's
        ' calculated maximum, not an accumulated figure, but nothing here can distinguish the two.
        Return IsrAjustAnual(Ejercicio, Resultado, PercGrav, DiasDeCalculo, ISRretenido, SPEaplicado, SPEmaximAnual)

    End Function


End Module
