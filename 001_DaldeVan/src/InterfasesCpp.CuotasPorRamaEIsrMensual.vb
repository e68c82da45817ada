' Exposes employer and worker social-security contributions, rate lookups and monthly income-tax
' adjustments as Excel worksheet functions, registered through ExcelDna attributes that set each
' function's category and the argument help shown in Excel's function wizard. Every function is a
' thin wrapper around one helper. It turns worksheet inputs into the primitive form the helper
' expects, such as a Date split into year, month and sometimes day, an area letter mapped to 1, 2
' or 3, or a selector that picks one of two helpers, and it returns the helper's Double unchanged.
' Some wrappers call ValidaUsuario before any calculation. Each helper's name differs from its
' wrapper's name by letters and not only by case, because Visual Basic names are case-insensitive
' and an identical name with the same parameters would clash with the wrapper.
Imports ExcelDna.Integration

Partial Public Module InterfasesCpp

    ''' <summary>
    ''' Employer cash-benefit share. SBC and days go straight to CuotaDeEnfyMatPresDinPat, whose
    ''' name has Pres where this one has Prest, with no ValidaUsuario call, so any checking or
    ''' rounding happens in the helper. DiasDelPeriodo is a Double, so a fractional day count such
    ''' as 15.5 reaches the helper unaltered.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Prestaciones en Dinero sobre Enfermedades y Maternidad; parte Patronal, son las cuotas establecidas para financiar las prestaciones en dinero del Seguro de Enfermedades y Maternidad, aplicables sobre el SBC (Artículo 107 LSS Fracciones I y II)", HelpTopic:="https://ayuda.calculadora.example/de-enfermedad-y-maternidad-prestaciones-en-dinero-1.html")>
    Public Function CuotaDeEnfyMatPrestDinPat(
 <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
 <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas Patronales en favor del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double) As Double

        Return CuotaDeEnfyMatPresDinPat(SalBasCotiz, DiasDelPeriodo)
    End Function

    ''' <summary>
    ''' Employer share for pensioners' medical expenses. It takes the same two inputs as the
    ''' cash-benefit wrapper above but runs ValidaUsuario first.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Gastos Médicos a Pensionados sobre Enfermedades y Maternidad; parte Patronal, cuota destinada a financiar las prestaciones en especie del seguro de Enfermedades y Maternidad de los pensionados y sus beneficiarios. (Artículo 25 segundo párrafo LSS)", HelpTopic:="https://ayuda.calculadora.example/de-enfermedad-y-maternidad-gastos-medicos-a-pensionados-1.html")>
    Public Function CuotaDeEnfyMatGastMedPensPat(
 <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
 <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas Patronales en favor del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double) As Double

        ' ValidaUsuario runs before the helper, and any value it returns is discarded, so whatever
        ' gate it applies can only act through side effects or by throwing. Under ExcelDna, an
        ' exception escaping a worksheet function shows in the cell as an Excel error value
        ' instead of a number.
        ValidaUsuario()

        Return CuotaDEnfyMatGastMedPensPat(SalBasCotiz, DiasDelPeriodo)
    End Function

    ''' <summary>
    ''' Work-risk contribution. It is the only wrapper here whose rate comes from the caller instead
    ''' of being fixed or looked up by the helper. The premium, SBC and days are all Doubles passed
    ''' in that order to CuotaDeRiesgoDTrabajo, so swapping two of them would still compile and
    ''' would silently produce a wrong amount.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Riesgos de Trabajo a cargo del PATRON; se aplica al patrón, tomando como base la siniestralidad computada durante el año anterior, de acuerdo a la fórmula establecida en el Artículo 72 y 74 LSS, y 32 del RLSSMACERF", HelpTopic:="https://ayuda.calculadora.example/cuota-de-riesgo-de-trabajo.html")>
    Public Function CuotaDeRiesgoDeTrabajo(
 <ExcelArgument(Description:="Ingrese ó indique el valor de la Prima de Riesgo de Trabajo (PRT) asignada al Patrón. (Recuerde que es opcional al Ejercicio ó Año; SOLO debe ingresar o integrar, el que corresponda a Ejercicios específicos)")> ByVal PrimaDeRiesgoDeTrab As Double,
 <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
 <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas Patronales en favor del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double) As Double

        Return CuotaDeRiesgoDTrabajo(PrimaDeRiesgoDeTrab, SalBasCotiz, DiasDelPeriodo)
    End Function

    ''' <summary>
    ''' Employer invalidity-and-life share, computed from SBC and days alone. The wrapper passes no
    ''' date, so it gives no period information to the helper.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Invalidez y Vida a Cargo del PATRON; se cubre por concepto de cuotas destinadas a financiar las prestaciones y gastos administrativos de este seguro, sobre del SBC (Artículo 147, 148 y Vigésimo Quinto Transitorio de la LSS)", HelpTopic:="https://ayuda.calculadora.example/cuota-de-invalidez-y-vida-1.html")>
    Public Function CuotaDeInvyVidaPat(
 <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
 <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas Patronales en favor del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double) As Double

        ' Validation runs before delegation, as in the pensioners' wrapper, so a failing check
        ' stops the call before CuotaDInvyVidaPat is reached.
        ValidaUsuario()

        Return CuotaDInvyVidaPat(SalBasCotiz, DiasDelPeriodo)
    End Function

    ''' <summary>
    ''' Childcare contribution, paid by the employer. Only SBC and days are passed, with no date and
    ''' no ValidaUsuario call, so the helper alone decides which rate applies.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Guarderías y Prestaciones Sociales a Cargo del PATRON; importe que paga íntegramente como cuota destinada a financiar la prestación descrita, siendo 1% del SBC (Artículos 211 y 212 de la LSS)", HelpTopic:="https://ayuda.calculadora.example/cuota-de-guarderia.html")>
    Public Function CuotaDeGuarderia(
 <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
 <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas Patronales en favor del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double) As Double

        Return CuotaDGuarderia(SalBasCotiz, DiasDelPeriodo)
    End Function

    ''' <summary>
    ''' Employer retirement contribution. Like childcare it takes only SBC and days, but it calls
    ''' ValidaUsuario before delegating to CuotaDRetiro.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Cuota de Retiro a Cargo del PATRON; corresponde al monto de las cuotas que por concepto de este seguro se cubre en forma íntegra el mismo, siendo el equivalente al 2% del SBC (Artículo 168 Fracción I de la LSS)", HelpTopic:="https://ayuda.calculadora.example/cuota-de-retiro.html")>
    Public Function CuotaDeRetiro(
 <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
 <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas Patronales en favor del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double) As Double

        ValidaUsuario()

        Return CuotaDRetiro(SalBasCotiz, DiasDelPeriodo)
    End Function

    ''' <summary>
    ''' Employer CEAV share. It is the only contribution wrapper with an answer selector and a zone
    ''' minimum-wage input, because the helpers pick the rate from the date together with the ratio
    ''' of SBC to that wage.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Cesantía en Edad Avanzada y Vejez a Cargo del PATRON; refleja el importe que se cubre por la cuota, a la FECHA que desea calcular (1997-2030), (Tabla publicada en DOF el 16-Diciembre-2020), sobre el SBC declarado (Artículo 168 Fracción II de la LSS)", HelpTopic:="https://ayuda.calculadora.example/cuota-de-cesantia-y-vejez-1.html")>
    Public Function CuotaDeCesyVejPat(
        <ExcelArgument(Description:="Ingrese la FECHA que desea calcular (1997-2030) en Formato: DD/MM/AAA, para poder utilizar la Tabla publicada en DOF el 16 de Diciembre de 2020 ó bien, señale la Celda que la contiene")> ByVal FechaDeseada As Date,
        <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
        <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas Patronales en favor del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double,
        <ExcelArgument(Description:="Ingrese el Salario Mínimo General de la Zona geográfica aplicable en acuerdo al lugar de Trabajo declarado por el Patrón ante las Autoridades Fiscales, IMSS e INFONAVIT")> ByVal SalMinGeneralZona As Double,
        <ExcelArgument(Description:="Ingrese en modo Numérico, la respuesta que espera de este cálculo: 1.- El Importe de la Cuota CEAV o 2.- SOLO la Cuota CEAV")> ByVal RespuestaEsperada As Double) As Double

        ' Only the year and month are extracted, and no day reaches either CEAV helper. For
        ' example, any date in the third month of a year gives MesCalcular 3, so every day of a
        ' month yields the same result.
        Dim AñoCalcular As Integer = Year(FechaDeseada)
        Dim MesCalcular As Integer = Month(FechaDeseada)

        ' RespuestaEsperada is a Double compared for exact equality. With 1, CuotaDCesyVejPat
        ' receives SBC, days and the zone wage and returns an amount. With 2, BuscaCuotaCEAV
        ' returns a rate and takes no day count, so DiasDelPeriodo is ignored on that branch.
        If RespuestaEsperada = 1 Then '"01: Importe Cuota Patronal CEAV"
            Return CuotaDCesyVejPat(AñoCalcular, MesCalcular, SalBasCotiz, DiasDelPeriodo, SalMinGeneralZona) 'Devuelve el Importe de la Cuota Patronal CEAV

        ElseIf RespuestaEsperada = 2 Then '"02: Devuelve UNICAMENTE la Cuota Patronal CEAV"
            Return BuscaCuotaCEAV(AñoCalcular, MesCalcular, SalBasCotiz, SalMinGeneralZona) 'Devuelve UNICAMENTE la Cuota Patronal CEAV

        End If

        ' Any other selector, such as 0, 3 or 1.5, falls through to this zero, so a wrong selector
        ' shows in the sheet as a zero amount rather than as an error.
        Return 0

    End Function

    ''' <summary>
    ''' Standalone CEAV rate lookup. It matches CuotaDeCesyVejPat with selector 2 but drops the days
    ''' and selector arguments. Both reach BuscaCuotaCEAV with the same year, month, SBC and zone
    ''' wage, so for equal inputs the two functions must return the same value.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Buscadores", Description:="Busca la Cuota de Cesantía en Edad Avanzada y Vejez a Cargo del PATRON; refleja UNICAMENTE la cuota aplicable a esta rama del seguro, que corresponde a la FECHA que desea calcular (1997-2030), sobre el SBC declarado (Artículo 168 Fracción II de la LSS)", HelpTopic:="https://ayuda.calculadora.example/buscar-cuota-ceav.html")>
    Public Function BuscarCuotaCEAV(
        <ExcelArgument(Description:="Ingrese la FECHA que desea calcular (1997-2030) en Formato: DD/MM/AAA, para poder utilizar la Tabla publicada en DOF el 16 de Diciembre de 2020 ó bien, señale la Celda que la contiene")> ByVal FechaDeseada As Date,
        <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
        <ExcelArgument(Description:="Ingrese el Salario Mínimo General de la Zona geográfica aplicable en acuerdo al lugar de Trabajo declarado por el Patrón ante las Autoridades Fiscales, IMSS e INFONAVIT")> ByVal SalMinGeneralZona As Double) As Double

        ' The year-and-month reduction is identical to the one in CuotaDeCesyVejPat, and keeping
        ' the two the same is what makes the two functions agree.
        Dim AñoCalcular As Integer = Year(FechaDeseada)
        Dim MesCalcular As Integer = Month(FechaDeseada)

        Return BuscaCuotaCEAV(AñoCalcular, MesCalcular, SalBasCotiz, SalMinGeneralZona) 'Devuelve UNICAMENTE la Cuota del Patrón que aplique a CEAV

    End Function

    ''' <summary>
    ''' Lookup of any rate other than employer CEAV for the month of FechaDeseada. CualCuota is
    ''' passed on without a range check, so both the meaning of the numbers in its argument help (1
    ''' to 12 and 14) and the result for any other number are decided by BuscaOtrasCuotasImssInfon.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Buscadores", Description:="Busca cualquier otra Cuota para pagos del IMSS e INFONAVIT, EXCLUYENDO las Cuotas CEAV del PATRON; refleja ÚNICAMENTE la cuota solicitada en las otras ramas del seguro que, corresponde a la FECHA que desea calcular (1997-2030)", HelpTopic:="https://ayuda.calculadora.example/buscar-otras-cuotas-imss-infon.html")>
    Public Function BuscarOtrasCuotasImssInfon(
        <ExcelArgument(Description:="FECHA que desea calcular (1997-2030) en Formato: DD/MM/AAA, para poder utilizar la Tabla actualizada con la publicada en el DOF el 16 de Diciembre de 2020 ó bien, señale la Celda que la contiene")> ByVal FechaDeseada As Date,
        <ExcelArgument(Description:="1.-Cuota Fija, 2.-ExedPat, 3.-ExedEmp, 4.-PrestDinPat, 5.-PrestDinEmp, 6.-GastMedPensPat, 7.-GastMedPensEmp, 8.-InvyVidaPat, 9.-InvyVidaEmp, 10.-CesyVejEmp, 11.-GuardyPrest, 12.-Retiro, 14.-AportInfon")> ByVal CualCuota As Integer) As Double

        ' Only the date and selector identify the rate. No SBC or minimum wage is passed, unlike
        ' the CEAV lookup, so none of these rates can depend on the salary band.
        Dim AñoCalcular As Integer = Year(FechaDeseada)
        Dim MesCalcular As Integer = Month(FechaDeseada)
        Return BuscaOtrasCuotasImssInfon(AñoCalcular, MesCalcular, CualCuota) 'Devuelve UNICAMENTE la Cuota del Patrón que aplique

    End Function

    ''' <summary>
    ''' Employer housing-fund contribution from SBC and days, with validation first. It has the same
    ''' shape as the retirement wrapper and delegates to CuotaDAportInfon.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Aportación patronal al INFONAVIT; Monto de la aportación patronal en favor del Empleado(a) equivalente a 5% aplicable sobre el SBC (Artículo 29 Fracción II de la Linfonavit y 21 del RIPAED-Info)", HelpTopic:="https://ayuda.calculadora.example/cuota-de-aportacion-al-infonavit.html")>
    Public Function CuotaDeAportInfon(
 <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
 <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas Patronales en favor del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double) As Double

        ValidaUsuario()

        Return CuotaDAportInfon(SalBasCotiz, DiasDelPeriodo)
    End Function

    ''' <summary>
    ''' Worker's surplus sickness-and-maternity share. It is the only contribution wrapper that also
    ''' passes the day of the month, so its helper receives the full calendar date rather than just
    ''' the month.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Cuota Excedente sobre Enfermedades y Maternidad; parte Obrera pago mensual, aplicable al salario base de cotización cuando sea superior a tres SMGDF o UMA, (Artículo 106 Fracción II). Y (Artículo Décimo Noveno Transitorio de la LSS)", HelpTopic:="https://ayuda.calculadora.example/cuota-exedente-de-enfermedades-y-maternidad.html")>
    Public Function CuotaExedDeEnfyMatEmp(
 <ExcelArgument(Description:="Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene")> ByVal FechaDeseada As Date,
 <ExcelArgument(Description:="Ingrese el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
 <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double) As Double

        ' Validation comes before the date is split, so a failing check stops the call before any
        ' date-based lookup.
        ValidaUsuario()

        ' ExcelDna converts the cell value to a Date before this body runs, so a cell that cannot
        ' be read as a date gives an Excel error without reaching these lines. Year, Month and Day
        ' then split the Date into plain integers for the helper.
        Dim AñoCalcular As Integer = Year(FechaDeseada)
        Dim MesCalcular As Integer = Month(FechaDeseada)
        Dim DiaCalcular As Integer = Day(FechaDeseada)

        Return CuotaExedEnfyMatEmp(AñoCalcular, MesCalcular, DiaCalcular, SalBasCotiz, DiasDelPeriodo)
    End Function

    ''' <summary>
    ''' Worker cash-benefit share. SBC and days are forwarded with no validation, as in the employer
    ''' counterpart.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Prestaciones en Dinero sobre Enfermedades y Maternidad; parte Obrera, son las cuotas establecidas para financiar las prestaciones en dinero del Seguro de Enfermedades y Maternidad, aplicables sobre el SBC (Artículo 107 LSS Fracciones I y II)", HelpTopic:="https://ayuda.calculadora.example/de-enfermedad-y-maternidad-prestaciones-en-dinero.html")>
    Public Function CuotaDeEnfyMatPrestDinEmp(
 <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
 <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan las Cuotas Patronales a cargo del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double) As Double

        Return CuotaDEnfyMatPrestDinEmp(SalBasCotiz, DiasDelPeriodo)
    End Function

    ''' <summary>
    ''' Worker share for pensioners' medical expenses. It validates first, as its employer
    ''' counterpart does.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Gastos Médicos a Pensionados sobre Enfermedades y Maternidad; parte Obrera, cuota destinada a financiar las prestaciones en especie del seguro de Enfermedades y Maternidad de los pensionados y sus beneficiarios. (Artículo 25 segundo párrafo LSS)", HelpTopic:="https://ayuda.calculadora.example/de-enfermedad-y-maternidad-gastos-medicos-a-pensionados.html")>
    Public Function CuotaDeEnfyMatGastMedPensEmp(
 <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
 <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan las Cuotas Patronales a cargo del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double) As Double

        ValidaUsuario()

        Return CuotaDEnfyMatGastMedPensEmp(SalBasCotiz, DiasDelPeriodo)
    End Function

    ''' <summary>
    ''' Worker invalidity-and-life share. Unlike the employer version, it forwards SBC and days
    ''' without calling ValidaUsuario.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Invalidez y Vida a Cargo del TRABAJADOR; se cubre por concepto de cuotas destinadas a financiar las prestaciones y gastos administrativos de este seguro, sobre del SBC (Artículo 147, 148 y Vigésimo Quinto Transitorio de la LSS)", HelpTopic:="https://ayuda.calculadora.example/cuota-de-invalidez-y-vida.html")>
    Public Function CuotaDeInvyVidaEmp(
 <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
 <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan las Cuotas Patronales a cargo del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double) As Double

        Return CuotaDInvyVidaEmp(SalBasCotiz, DiasDelPeriodo)
    End Function

    ''' <summary>
    ''' Worker CEAV share. Unlike the employer CEAV wrapper, it takes no date, zone wage or
    ''' selector, so its result for a given SBC and day count is the same in every period.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Cesantía en Edad Avanzada y Vejez a Cargo del TRABAJADOR; se refleja el importe que se cubre por las cuotas de estas ramas del seguro, el trabajador 1.125% sobre el SBC (Artículo 168 Fracción II de la LSS)", HelpTopic:="https://ayuda.calculadora.example/cuota-de-cesantia-y-vejez.html")>
    Public Function CuotaDeCesyVejEmp(
 <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
 <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan las Cuotas Patronales a cargo del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double) As Double

        ValidaUsuario()

        Return CuotaDCesyVejEmp(SalBasCotiz, DiasDelPeriodo)
    End Function

    ''' <summary>
    ''' Monthly income-tax adjustment for a period that is not the month's last. Resultado picks
    ''' which of eight figures comes back, the letter picks the historical minimum-wage zone, and
    ''' the day, salary, social-provision and other-income arguments are month-to-date figures.
    ''' IsrAlAjusMensMasPrevSoc is described as building on these results for the final period.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Impuestos", Description:="Ajusta el ISR de cualquier Periodo antes del último; dentro de un Mes, tomando como base de cálculo, los Ingresos gravables, el ISR y el Subsidio para el empleo YA causados y acumulados en Periodos anteriores, calcula la parte gravable de las Prestaciones de Previsión Social", HelpTopic:="https://ayuda.calculadora.example/ajuste-en-periodos-del-mes-con-pps.html")>
    Public Function IsrAPerMensMasPrevSoc(
        <ExcelArgument(Description:="Ingrese la Fecha que desea calcular, para utilizar la Tarifa de ISR, SPE, SMGZ o UMA correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal FechaDeseada As Date,
        <ExcelArgument(Description:="Número del Cálculo: 1-Base Gravable Periodo, 2-Prev. Soc. Grav. Periodo, 3-Perc. Grav. Periodo, 4-Impuesto Periodo, 5-Subsidio Periodo, 6-Ajuste al Periodo, 7-Salario Mínimo del área, 8-Limite de Exención Mensual")> ByVal Resultado As Integer,
        <ExcelArgument(Description:="La LETRA del Área Geográfica HISTORICA que aplicará para el Salario Mínimo correspondiente: ""A"", ""B"" o ""C"" (Al área historica se le está considerando y aplicando el estado ACTUAL de las Homologaciones ocurridas desde 2012)")> ByVal AreaGeogHistorica As String,
        <ExcelArgument(Description:="Indique los días acumulados hasta el Periodo a ajustar, en los que el Monto de la Percepción gravable y de la Previsión Social, deberá ser el Total de la acumulada y aplicada dentro del Mes (y que NO sea el último Periodo dentro del Mes)")> ByVal DiasLaborPer As Double,
        <ExcelArgument(Description:="Ingrese el Monto del Salario Diario Nominal que le corresponda al Trabajador(a), que será la base de cálculo para los Ingresos Ordinarios del Periodo a calcular")> ByVal SalarioDiario As Double,
        <ExcelArgument(Description:="Ingrese el Monto de la Previsión Social hasta el último Periodo acumulado a la que se le establecerá la base gravable del Periodo a calcular, si le fuera aplicable")> ByVal PrevSocTotalPer As Double,
        <ExcelArgument(Description:="Ingrese el Monto de los Otros Ingresos acumulados y Gravados del Periodo a los que se le establecerá la base gravable del Periodo a calcular, si le fueran aplicables")> ByVal OtrosIngGrav As Double) As Double

        Dim AñoCalcular As Integer = Year(FechaDeseada)
        Dim MesCalcular As Integer = Month(FechaDeseada)
        Dim DiaCalcular As Integer = Day(FechaDeseada)
        ' NumInt_AreaGeogHistorica starts at the Integer default of 0 and is set only for A, B or
        ' C in either case. Any other text, such as "D", "AB" or " A" with a leading space, leaves
        ' it at 0, and that 0 is still passed to the helper.
        Dim NumInt_AreaGeogHistorica As Integer
        If AreaGeogHistorica = "A" Or AreaGeogHistorica = "a" Then
            NumInt_AreaGeogHistorica = 1 '"01: Área Geográfica A"
        ElseIf AreaGeogHistorica = "B" Or AreaGeogHistorica = "b" Then
            NumInt_AreaGeogHistorica = 2 '"02: Área Geográfica B"
        ElseIf AreaGeogHistorica = "C" Or AreaGeogHistorica = "c" Then
            NumInt_AreaGeogHistorica = 3 '"03: Área Geográfica C"
        End If

        ' Arguments go in the helper's order: year, month, day, selector, zone number, then days,
        ' daily salary, social provision and other taxable income. The last four are adjacent
        ' Doubles, so reordering them would compile yet feed the wrong values.
        Return IsrPerMensMasPrevSoc(AñoCalcular, MesCalcular, DiaCalcular, Resultado, NumInt_AreaGeogHistorica, DiasLaborPer, SalarioDiario, PrevSocTotalPer, OtrosIngGrav)
    End Function

    ''' <summary>
    ''' Income-tax adjustment for the month's last period. It takes the days, taxable income, social
    ''' provision and taxable social provision accumulated in earlier periods of the month, plus the
    ''' current period's days, salary, social provision and other income. Selectors 4 to 6 return
    ''' the adjusted last-period tax, subsidy and adjustment.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Impuestos", Description:="Ajusta el ISR del ULTIMO Periodo dentro del Mes, con base secuencial en los resultados de la Función ""IsrAPerMensMasPrevSoc"", los Ingresos gravables, ISR y SPE causados y acumulados de Periodos anteriores, recalcula la parte gravable de las Prestaciones de Previsión Social", HelpTopic:="https://ayuda.calculadora.example/ajuste-del-ultimo-periodo-del-mes-con-pps.html")>
    Public Function IsrAlAjusMensMasPrevSoc(
        <ExcelArgument(Description:="Ingrese la Fecha que desea calcular, para utilizar la Tarifa de ISR, SPE, SMGZ o UMA correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal FechaDeseada As Date,
        <ExcelArgument(Description:="Número del Cálculo: 1-Base Gravable Periodo, 2-Prev. Soc. Grav. Periodo, 3-Perc. Grav. Periodo, 4-ISR ult. Per. Ajustado, 5-SPE ult. Per. Ajust, 6-Ajuste al último Per., 7-Salario Mínimo área, 8-Limite de Exención Mensual")> ByVal Resultado As Integer,
        <ExcelArgument(Description:="La LETRA del Área Geográfica HISTORICA que aplicará para el Salario Mínimo correspondiente: ""A"", ""B"" o ""C"" (Al área historica se le está considerando y aplicando el estado ACTUAL de las Homologaciones ocurridas desde 2012)")> ByVal AreaGeogHistorica As String,
        <ExcelArgument(Description:="Indique los días acumulados hasta el Periodo a ajustar, en los que el Monto de la Percepción gravable y de la Previsión Social, deberá ser el Total de la acumulada y aplicada dentro del Mes")> ByVal DiasLaborAcum As Double,
        <ExcelArgument(Description:="Ingrese los Ingresos gravables acumulados en los días de Periodos anteriores en el Mes, se ajustaran las Percepciones gravables del último Periodo a ser ajustado dentro del mismo Mes")> ByVal IngGravAcum As Double,
        <ExcelArgument(Description:="Ingrese la Previsión Social Acumulada en los días de Periodos anteriores en el Mes, a los que YA le fue calculada su parte gravable, para ajustar las Percepciones gravables del último Periodo dentro del Mes")> ByVal PrevSocAcum As Double,
        <ExcelArgument(Description:="Ingrese la Previsión Social GRAVABLE Acumulada en los días de Periodos anteriores en el Mes, para ajustar con las Percepciones gravables del último Periodo dentro del mismo Mes")> ByVal PrevSocGravAcum As Double,
        <ExcelArgument(Description:="Indique los días del Periodo a ajustar, en los que la Percepción gravable deberá ser acumulada y ajustada dentro del Mes (LOS DEL ULTIMO Periodo dentro del Mes)")> ByVal DiasLaborPer As Double,
        <ExcelArgument(Description:="Ingrese el Monto del Salario Diario Nominal que le corresponda al Trabajador(a), que será la base de cálculo para los Ingresos Ordinarios del Periodo a calcular")> ByVal SalarioDiario As Double,
        <ExcelArgument(Description:="Ingrese el Monto de la Previsión Social del Periodo a la que se le establecerá la base gravable del Periodo a calcular, si le fuera aplicable")> ByVal PrevSocTotalPer As Double,
        <ExcelArgument(Description:="Ingrese el Monto de los Otros Ingresos acumulados y Gravados del Periodo a los que se le establecerá la base gravable del Periodo a calcular, si le fueran aplicables")> ByVal OtrosIngGravPer As Double) As Double

        ' Of the two income-tax wrappers, only this one calls ValidaUsuario, and it does so before
        ' any input is converted.
        ValidaUsuario()

        Dim AñoCalcular As Integer = Year(FechaDeseada)
        Dim MesCalcular As Integer = Month(FechaDeseada)
        Dim DiaCalcular As Integer = Day(FechaDeseada)
        ' The letter-to-number mapping repeats the one in IsrAPerMensMasPrevSoc line for line, so
        ' a change to the accepted area letters must be made in both places. An unrecognized
        ' letter again leaves 0.
        Dim NumInt_AreaGeogHistorica As Integer
        If AreaGeogHistorica = "A" Or AreaGeogHistorica = "a" Then
            NumInt_AreaGeogHistorica = 1 '"01: Área Geográfica A"
        ElseIf AreaGeogHistorica = "B" Or AreaGeogHistorica = "b" Then
            NumInt_AreaGeogHistorica = 2 '"02: Área Geográfica B"
        ElseIf AreaGeogHistorica = "C" Or AreaGeogHistorica = "c" Then
            NumInt_AreaGeogHistorica = 3 '"03: Área Geográfica C"
        End If

        ' There are thirteen arguments in the helper's order: the three date parts, selector and
        ' zone, then the four accumulated values DiasLaborAcum, IngGravAcum, PrevSocAcum and
        ' PrevSocGravAcum, then the four current-period values. Every accumulated and period value
        ' is a Double, so swapping any pair, such as PrevSocAcum with PrevSocGravAcum, would
        ' compile silently.
        Return IsrAjusMensMasPrevSoc(AñoCalcular, MesCalcular, DiaCalcular, Resultado, NumInt_AreaGeogHistorica, DiasLaborAcum, IngGravAcum, PrevSocAcum, PrevSocGravAcum, DiasLaborPer, SalarioDiario, PrevSocTotalPer, OtrosIngGravPer)

    End Function

End Module
