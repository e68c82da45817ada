Imports ExcelDna.Integration
Partial Public Module InterfasesCpp

#Region "Patrales Cotizando al SEGURO SOCIAL"


    ''' <summary>
    ''' Calcula las cuotas al IMSS; para provisionar el pago del Patrón, es el TOTAL de las Cuotas a su Cargo, en UN Periodo MENSUAL determinado y/ó algún Periodo en especifico, debe indicar los Montos que correspondan y/ó le sean Aplicables
    ''' </summary>
    ''' <param name="SalarioDiario">Monto del Salario Diario base que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para esta prestación (Art. 36 de la LSS)</param>
    ''' <param name="FechaDeseada">Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene</param>
    ''' <param name="DiasDelPeriodo">Ingrese el número de Días a los que se Calcularan Las Cuotas IMSS del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse</param>
    ''' <param name="SalBasCotiz">Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)</param>
    ''' <param name="PrimaDeRiesgoDeTrab">Ingrese ó indique el valor de la Prima de Riesgo de Trabajo (PRT) asignada al Patrón. (Recuerde que es opcional al Ejercicio ó Año; SOLO debe ingresar o integrar, el que corresponda a Ejercicios específicos)</param> 
    ''' <param name="ZonaDeSMG">Zona HISTORICA a considerar, para buscar el Salario Minimo General de la Zona y/o de la UMA que corresponda, para poder hacer al cálculo (&quot;A, B o C&quot; la que se tenia antes de Homologarlas en 2012)</param> 
    ''' <param name="Localidad">Ingrese ó indique la UBICACIÓN o Zona de Trabajo: &quot;Resto del País&quot; o &quot;Frontera Norte&quot;, para calcular y/o elegir  el Salario Mínimo General de Zona (SMG) que aplica al cálculo de las Cuotas Obrero-Patronales correspondientes</param>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Calcula las cuotas al IMSS; para provisionar el pago del Patrón, es el TOTAL de las Cuotas a su Cargo, en UN Periodo MENSUAL determinado y/ó algún Periodo en especifico, debe indicar los Montos que correspondan y/ó le sean Aplicables", HelpTopic:="https://ayuda.example/cuotas-totales-al-imss-parte-patronal.html")>
    Public Function CuotasImsPat(<ExcelArgument(Description:="Monto del Salario Diario base que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para esta prestación (Art. 36 de la LSS)")> ByVal SalarioDiario As Double,
                                 <ExcelArgument(Description:="Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene")> ByVal FechaDeseada As Date,
                                 <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas IMSS del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double,
                                 <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
                                <ExcelArgument(Description:="Ingrese ó indique el valor de la Prima de Riesgo de Trabajo (PRT) asignada al Patrón. (Recuerde que es opcional al Ejercicio ó Año; SOLO debe ingresar o integrar, el que corresponda a Ejercicios específicos)")> ByVal PrimaDeRiesgoDeTrab As Double,
                                 <ExcelArgument(Description:="Zona HISTORICA a considerar, para buscar el Salario Minimo General de la Zona y/o de la UMA que corresponda, para poder hacer al cálculo (""A, B o C"" la que se tenia antes de Homologarlas en 2012)")> ByVal ZonaDeSMG As String,
                                 <ExcelArgument(Description:="Ingrese ó indique la UBICACIÓN o Zona de Trabajo: ""Resto del País"" o ""Frontera Norte"", para calcular y/o elegir  el Salario Mínimo General de Zona (SMG) que aplica al cálculo de las Cuotas Obrero-Patronales correspondientes")> ByVal Localidad As String) As Double

        ValidaUsuario()
        Dim ZZonaSMG As Integer

        ' The lookups take the date as three separate integers, so the time part of an Excel date
        ' value is dropped and only the calendar day chooses the minimum wage.
        Dim Ano As Integer = DateAndTime.Year(FechaDeseada)
        Dim Mes As Integer = DateAndTime.Month(FechaDeseada)
        Dim Dia As Integer = DateAndTime.Day(FechaDeseada)
        Dim CuotaObrera, CuotaPatronal As Double
        Dim SMG As Double

        ' Only the exact single letters A, B or C in either case are matched. Any other text,
        ' including an empty cell or a letter with spaces, leaves ZZonaSMG at 0, and that 0 is
        ' passed on to the minimum wage lookup unchanged.
        If ZonaDeSMG = "A" Or ZonaDeSMG = "a" Then ZZonaSMG = 1
        If ZonaDeSMG = "B" Or ZonaDeSMG = "b" Then ZZonaSMG = 2
        If ZonaDeSMG = "C" Or ZonaDeSMG = "c" Then ZZonaSMG = 3

        ' Only these four spellings select the rest-of-country table, and only the two spellings
        ' on the next branch select the northern border table. Any other Localidad leaves SMG at
        ' 0, so the floors below never raise anything.
        If Localidad = "Resto del País" Or Localidad = "Resto del Pais" Or Localidad = "RESTO DEL PAÍS" Or Localidad = "RESTO DEL PAIS" Then
            SMG = SalarioMinimoMexico(Ano, Mes, Dia, ZZonaSMG, 1)
        Else
            If Localidad = "Frontera Norte" Or Localidad = "FRONTERA NORTE" Then SMG = SalarioMinimoFrontera(Ano, Mes, Dia, ZZonaSMG, 1)
        End If

        ' SMG, the minimum wage, is both the floor applied to the two wages and the reference
        ' passed to the quota routines.

        '  Si SalBasCotiz es menor al SMG del Periodo calculado, lavar Valor del SBC, tomando como válido el SMG...

        If SalarioDiario < SMG Then SalarioDiario = SMG
        ' Both wages are raised to the minimum, so a worker paid below it contributes as if paid
        ' exactly the minimum. For example, with SMG 100 and SBC 80, the quotas are computed on
        ' 100.
        If SalBasCotiz < SMG Then SalBasCotiz = SMG

        ' The rounded value is used only for the branch test and is not passed on. Math.Round with
        ' a digit count rounds a midpoint to the even cent.
        Dim SalDiRe As Double = Math.Round(SalarioDiario, 2)

        ' All comparisons are exact Double equality. The rounded daily wage is compared with the
        ' unrounded minimum and the unrounded SBC, so a difference of a fraction of a cent sends
        ' the call to the other branch. When the daily wage equals the minimum or the SBC, the
        ' worker share is added to the employer share.
        If SalDiRe = SMG Or SalDiRe = SalBasCotiz Then
            CuotaObrera = CuotaImssObr(Ano, Mes, Dia, DiasDelPeriodo, SalBasCotiz, SMG) '        Cuota Obrera  (Calculada y deducida)
            CuotaPatronal = CuotasImssPat(Ano, Mes, Dia, DiasDelPeriodo, SalBasCotiz, PrimaDeRiesgoDeTrab, SMG)  '        Cuota Patronal si aportó o debió aportar
            Return CuotaObrera + CuotaPatronal
        Else
            ' In every other case only the employer share is returned.
            Return CuotasImssPat(Ano, Mes, Dia, DiasDelPeriodo, SalBasCotiz, PrimaDeRiesgoDeTrab, SMG)
        End If

    End Function

    ''' <summary>
    ''' Calcula la Cuota Nominal (parte obrera) a pagar al IMSS-INFONAVIT, Es el TOTAL de las Cuotas a Cargo del TRABAJADOR en UN Periodo NOMINAL determinado y/ó de un Periodo especifico Aplicable
    ''' </summary>
    ''' <param name="SalarioDiario">Monto del Salario Diario base que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para esta prestación (Art. 36 de la LSS)</param>
    ''' <param name="FechaDeseada">Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene</param>
    ''' <param name="DiasPeriodoIMSS">Ingrese el número de Días a los que se Calcularan Las Cuotas del IMSS del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse</param>
    ''' <param name="DiasPeriodoINFONAVIT">Ingrese el número de Días a los que se Calcularan Las Cuotas del INFONAVIT del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse</param>
    ''' <param name="SalBasCotiz">Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)</param>
    ''' <param name="ZonaDeSMG">Zona HISTORICA a considerar, para buscar el Salario Minimo General de la Zona y/o de la UMA que corresponda, para poder hacer al cálculo (&quot;A, B o C&quot; la que se tenia antes de Homologarlas en 2012)</param>
    ''' <param name="Localidad">Ingrese ó indique la UBICACIÓN o Zona de Trabajo: &quot;Resto del País&quot; o &quot;Frontera Norte&quot;, para calcular y/o elegir  el Salario Mínimo General de Zona (SMG) que aplica al cálculo de las Cuotas Obrero-Patronales correspondientes</param>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Calcula la Cuota Nominal (parte obrera) a pagar al IMSS-INFONAVIT, Es el TOTAL de las Cuotas a Cargo del TRABAJADOR en UN Periodo NOMINAL determinado y/ó de un Periodo especifico Aplicable", HelpTopic:="https://ayuda.example/cuotas-totales-al-imss-e-infonavit-parte-obrera.html")>
    Public Function CuotasImssInfonObr(<ExcelArgument(Description:="Monto del Salario Diario base que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para esta prestación (Art. 36 de la LSS)")> ByVal SalarioDiario As Double,
                                  <ExcelArgument(Description:="Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene")> ByVal FechaDeseada As Date,
                                  <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas del IMSS del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasPeriodoIMSS As Double,
                                  <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas del INFONAVIT del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasPeriodoINFONAVIT As Double,
                                  <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
                                  <ExcelArgument(Description:="Zona HISTORICA a considerar, para buscar el Salario Minimo General de la Zona y/o de la UMA que corresponda, para poder hacer al cálculo (""A, B o C"" la que se tenia antes de Homologarlas en 2012)")> ByVal ZonaDeSMG As String,
                                  <ExcelArgument(Description:="Ingrese ó indique la UBICACIÓN o Zona de Trabajo: ""Resto del País"" o ""Frontera Norte"", para calcular y/o elegir  el Salario Mínimo General de Zona (SMG) que aplica al cálculo de las Cuotas Obrero-Patronales correspondientes")> ByVal Localidad As String) As Double

        Dim IMSS As Double
        Dim Infon As Double

        ' SalDiarCtr keeps the daily wage as entered, before it is raised to the SBC or to the
        ' minimum. This lets the test below still see whether the caller passed exactly the
        ' minimum.
        Dim SalDiarCtr As Double = SalarioDiario

        Dim Ano As Integer = DateAndTime.Year(FechaDeseada)
        Dim Mes As Integer = DateAndTime.Month(FechaDeseada)
        Dim Dia As Integer = DateAndTime.Day(FechaDeseada)

        ' SMGBase stays 0 when Localidad matches neither location. In that case no floor applies,
        ' and the zero test below only holds for an entered wage of 0 or an SBC of 0.
        Dim SMGBase As Double
        Dim ZZonaSMG As Integer

        If ZonaDeSMG = "A" Or ZonaDeSMG = "a" Then ZZonaSMG = 1
        If ZonaDeSMG = "B" Or ZonaDeSMG = "b" Then ZZonaSMG = 2
        If ZonaDeSMG = "C" Or ZonaDeSMG = "c" Then ZZonaSMG = 3

        If Localidad = "Resto del País" Or Localidad = "Resto del Pais" Or Localidad = "RESTO DEL PAÍS" Or Localidad = "RESTO DEL PAIS" Then
            SMGBase = SalarioMinimoMexico(Ano, Mes, Dia, ZZonaSMG, 1)
        Else
            If Localidad = "Frontera Norte" Or Localidad = "FRONTERA NORTE" Then
                SMGBase = SalarioMinimoFrontera(Ano, Mes, Dia, ZZonaSMG, 1)
            End If
        End If

        ' Si el SDI es mayor  al SBC Se lava el dato por el SDI
        ' Si el SBC es menor al SMG del Periodo calculado, lavar Valor del SBC, tomando como válido el SMG... 
        If SalarioDiario <= SalBasCotiz Then SalarioDiario = SalBasCotiz
        ' The order matters. The daily wage is first raised to the SBC, and only then are both
        ' raised to the minimum, so SalarioDiario ends at least at the larger of the SBC and the
        ' minimum. For example, SD 90, SBC 120 and SMG 100 give SD 120 and SBC 120.
        If SalarioDiario < SMGBase Then SalarioDiario = SMGBase
        If SalBasCotiz < SMGBase Then SalBasCotiz = SMGBase

        Dim SalDiRe As Double = Math.Round(SalarioDiario, 2)

        ' The worker pays nothing when the entered wage, the rounded raised wage or the floored
        ' SBC equals the minimum. Because an SBC below the minimum has just been raised to it, any
        ' SBC at or under the minimum returns 0.
        If SalDiarCtr = SMGBase Or SalDiRe = SMGBase Or SMGBase = SalBasCotiz Then
            ' Si SDI = SMG Matamos calculos
            Return 0#
        Else
            ' When the IMSS and INFONAVIT day counts differ, each share is computed with its own
            ' count and the two are added. For example, this happens with 30 IMSS days and 61
            ' INFONAVIT days. When the counts are equal, a single combined routine receives one
            ' count.
            If DiasPeriodoIMSS <> DiasPeriodoINFONAVIT Then
                IMSS = CuotaImssObr(Ano, Mes, Dia, DiasPeriodoIMSS, SalBasCotiz, SMGBase) '        Cuota Obrera  (Calculada y deducida)
                ' No date is passed here, so this INFONAVIT share depends only on the days, the
                ' floored SBC and the minimum.
                Infon = CuotaInfonObr(DiasPeriodoINFONAVIT, SalBasCotiz, SMGBase)
                Return IMSS + Infon
            Else
                ' Only DiasPeriodoIMSS is passed. This is the same number as DiasPeriodoINFONAVIT
                ' on this branch.
                Return CuotaImssInfonObr(Ano, Mes, Dia, DiasPeriodoIMSS, SalBasCotiz, SMGBase)
            End If
        End If

    End Function


    ''' <summary>
    ''' Calcula las cuotas al IMSS; descontadas Nominalmente al Empleado(a), es el TOTAL de las Cuotas a su Cargo, en UN Periodo MENSUAL determinado y/ó algún Periodo en especifico, debe indicar los Montos que correspondan y/ó le sean Aplicables
    ''' </summary>
    ''' <param name="SalarioDiario">Monto del Salario Diario base que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para esta prestación (Art. 36 de la LSS)</param>
    ''' <param name="FechaDeseada">Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene</param>
    ''' <param name="DiasDelPeriodo">Ingrese el número de Días a los que se Calcularan Las Cuotas IMSS del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse</param>
    ''' <param name="SalBasCotiz">Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)</param>
    ''' <param name="ZonaDeSMG">Zona HISTORICA a considerar, para buscar el Salario Minimo General de la Zona y/o de la UMA que corresponda, para poder hacer al cálculo (&quot;A, B o C&quot; la que se tenia antes de Homologarlas en 2012)</param>
    ''' <param name="Localidad">Ingrese ó indique la UBICACIÓN o Zona de Trabajo: &quot;Resto del País&quot; o &quot;Frontera Norte&quot;, para calcular y/o elegir  el Salario Mínimo General de Zona (SMG) que aplica al cálculo de las Cuotas Obrero-Patronales correspondientes</param>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Calcula las cuotas al IMSS; descontadas Nominalmente al Empleado(a), es el TOTAL de las Cuotas a su Cargo, en UN Periodo MENSUAL determinado y/ó algún Periodo en especifico, debe indicar los Montos que correspondan y/ó le sean Aplicables", HelpTopic:="https://ayuda.example/cuotas-totales-al-imss-parte-obrera.html")>
    Public Function CuotasImssObr(<ExcelArgument(Description:="Monto del Salario Diario base que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para esta prestación (Art. 36 de la LSS)")> ByVal SalarioDiario As Double,
                                  <ExcelArgument(Description:="Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene")> ByVal FechaDeseada As Date,
                                  <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas IMSS del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double,
                                  <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
                                  <ExcelArgument(Description:="Zona HISTORICA a considerar, para buscar el Salario Minimo General de la Zona y/o de la UMA que corresponda, para poder hacer al cálculo (""A, B o C"" la que se tenia antes de Homologarlas en 2012)")> ByVal ZonaDeSMG As String,
                                  <ExcelArgument(Description:="Ingrese ó indique la UBICACIÓN o Zona de Trabajo: ""Resto del País"" o ""Frontera Norte"", para calcular y/o elegir  el Salario Mínimo General de Zona (SMG) que aplica al cálculo de las Cuotas Obrero-Patronales correspondientes")> ByVal Localidad As String) As Double

        ValidaUsuario()
        Dim ZZonaSMG As Integer

        Dim Ano As Integer = DateAndTime.Year(FechaDeseada)
        Dim Mes As Integer = DateAndTime.Month(FechaDeseada)
        Dim Dia As Integer = DateAndTime.Day(FechaDeseada)
        Dim SMG As Double

        If ZonaDeSMG = "A" Or ZonaDeSMG = "a" Then ZZonaSMG = 1
        If ZonaDeSMG = "B" Or ZonaDeSMG = "b" Then ZZonaSMG = 2
        If ZonaDeSMG = "C" Or ZonaDeSMG = "c" Then ZZonaSMG = 3

        If Localidad = "Resto del País" Or Localidad = "Resto del Pais" Or Localidad = "RESTO DEL PAÍS" Or Localidad = "RESTO DEL PAIS" Then
            SMG = SalarioMinimoMexico(Ano, Mes, Dia, ZZonaSMG, 1)
        Else
            If Localidad = "Frontera Norte" Or Localidad = "FRONTERA NORTE" Then SMG = SalarioMinimoFrontera(Ano, Mes, Dia, ZZonaSMG, 1)
        End If

        ' Both wages are floored at the minimum, as in the employer function, before the branch
        ' test.
        If SalarioDiario < SMG Then SalarioDiario = SMG
        If SalBasCotiz < SMG Then SalBasCotiz = SMG

        Dim SalDiRe As Double = Math.Round(SalarioDiario, 2)

        ' A rounded daily wage equal to the minimum returns 0. A rounded daily wage equal to the
        ' floored SBC also returns 0, so a worker share is computed only when the daily wage
        ' differs from both. This is the same test that adds the worker share in CuotasImsPat.
        If SalDiRe = SMG Or SalDiRe = SalBasCotiz Then
            '  Si SDI = a SMG Matamos calculos
            Return 0#
        Else
            ' The SBC passed here has already been raised to the minimum, while the daily wage
            ' itself is not passed.
            Return CuotaImssObr(Ano, Mes, Dia, DiasDelPeriodo, SalBasCotiz, SMG) '        Cuota Obrera  (Calculada y deducida)
        End If

    End Function


#End Region


#Region "UMA, UMI..."

    ''' <summary>
    ''' Busca la Unidad de Medida y Actualización que corresponde a una Fecha especifica, a partir del Ejercicio 2016 al Año en CURSO o Actual
    ''' </summary>
    ''' <param name="FechaDeseada">Ingrese la Fecha deseada, como busqueda (2016-al Año en CURSO o Actual), para utilizar el valor ACTUAL que corresponda a la Fecha  ó señale la Celda que la contiene</param>
    ''' <param name="Resultado">Ingrese la Respuesta esperada, en UN valor numérico; 0, 1, 2 o 3 para obtener, en la misma secuencia: 0.- Último Porc. Inflac. ANUAL, 1.- El Valor Diario; 2.- Mensual o 3.- Anual</param>
    <ExcelFunction(Category:="TELRARA-Buscadores", Description:="Busca la Unidad de Medida y Actualización que corresponde a una Fecha especifica, a partir del Ejercicio 2016 al Año en CURSO o Actual", HelpTopic:="https://ayuda.example/unidad-de-medida-y-actualizacion.html")>
    Public Function UMA(<ExcelArgument(Description:="Ingrese la Fecha deseada, como busqueda (2016-al Año en CURSO o Actual), para utilizar el valor ACTUAL que corresponda a la Fecha  ó señale la Celda que la contiene")> ByVal FechaDeseada As Date,
                               <ExcelArgument(Description:="Ingrese la Respuesta esperada, en UN valor numérico; 0, 1, 2 o 3 para obtener, en la misma secuencia: 0.- Último Porc. Inflac. ANUAL, 1.- El Valor Diario; 2.- Mensual o 3.- Anual")> ByVal Resultado As Integer) As Double

        ' The date is split the same way as in the quota functions, so the time of day has no
        ' effect on the UMA chosen.
        Dim Ano As Integer = DateAndTime.Year(FechaDeseada)
        Dim Mes As Integer = DateAndTime.Month(FechaDeseada)
        Dim Dia As Integer = DateAndTime.Day(FechaDeseada)

        ' Resultado is not range-checked here. Any integer, including values outside 0 to 3,
        ' reaches the lookup unchanged.
        Return UnidadMedidaActualizacion(Ano, Mes, Dia, Resultado)

    End Function

    ''' <summary>
    ''' Busca la Unidad Mixta INFONAVIT que aplica para las Amortizaciones por FACTOR de DESCUENTO, que corresponde a una Fecha especifica, a partir del Ejercicio 2017 al Año en CURSO o Actual
    ''' </summary>
    ''' <param name="FechaDeseada">Ingrese la Fecha deseada, como busqueda (2017-al Año en CURSO o Actual), para utilizar el valor REAL que corresponda a la Fecha  ó señale la Celda que la contiene</param>
    <ExcelFunction(Category:="TELRARA-Buscadores", Description:="Busca la Unidad Mixta INFONAVIT que aplica para las Amortizaciones por FACTOR de DESCUENTO, que corresponde a una Fecha especifica, a partir del Ejercicio 2017 al Año en CURSO o Actual", HelpTopic:="https://ayuda.example/unidad-mixta-infonavit.html")>
    Public Function UMI(<ExcelArgument(Description:="Ingrese la Fecha deseada, como busqueda (2017-al Año en CURSO o Actual), para utilizar el valor REAL que corresponda a la Fecha  ó señale la Celda que la contiene")> ByVal FechaDeseada As Date) As Double
        Dim Ano As Integer = DateAndTime.Year(FechaDeseada)
        Dim Mes As Integer = DateAndTime.Month(FechaDeseada)
        Dim Dia As Integer = DateAndTime.Day(FechaDeseada)
        ' Only the date chooses the UMI. No zone, location or wage takes part.
        Return UnidadMixtaINFONAVIT(Ano, Mes, Dia)
    End Function


#End Region


#Region "Patrales Cotizando al Infonavit"

    ''' <summary>
    ''' Calcula las cuotas al INFONAVIT (Cesantía y Vejez); descontadas Nominalmente al Empleado(a), es el TOTAL de las Cuotas a su Cargo, en UN Periodo BIMESTRAL determinado y/ó algún Periodo en especifico
    ''' </summary>
    ''' <param name="SalarioDiario">Monto del Salario Diario base que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para esta prestación (Art. 36 de la LSS)</param>
    ''' <param name="FechaDeseada">Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene</param>
    ''' <param name="DiasDelPeriodo">Ingrese el número de Días a los que se Calcularan Las Cuotas del INFONAVIT del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse</param>
    ''' <param name="SalBasCotiz">Ingrese ó indique el Monto del Salario Base de Cotización (SBC) o de Aportación (SBA), con el que cotiza ó cotizó realmente el Trabajador(a)</param>
    ''' <param name="ZonaDeSMG">Zona HISTORICA a considerar, para buscar el Salario Minimo General de la Zona y/o de la UMA que corresponda, para poder hacer al cálculo (&quot;A, B o C&quot; la que se tenia antes de Homologarlas en 2012)</param>
    ''' <param name="Localidad">Ingrese ó indique la UBICACIÓN o Zona de Trabajo: &quot;Resto del País&quot; o &quot;Frontera Norte&quot;, para calcular y/o elegir  el Salario Mínimo General de Zona (SMG) que aplica al cálculo de las Cuotas Obrero-Patronales correspondientes</param>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Calcula las cuotas al INFONAVIT (Cesantía y Vejez); descontadas Nominalmente al Empleado(a), es el TOTAL de las Cuotas a su Cargo, en UN Periodo BIMESTRAL determinado y/ó algún Periodo en especifico", HelpTopic:="https://ayuda.example/cuotas-totales-al-infonavit-parte-obrera.html")>
    Public Function CuotasInfonObr(<ExcelArgument(Description:="Monto del Salario Diario base que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para esta prestación (Art. 36 de la LSS)")> ByVal SalarioDiario As Double,
                                  <ExcelArgument(Description:="Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene")> ByVal FechaDeseada As Date,
                                  <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas del INFONAVIT del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double,
                                  <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC) o de Aportación (SBA), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
                                  <ExcelArgument(Description:="Zona HISTORICA a considerar, para buscar el Salario Minimo General de la Zona y/o de la UMA que corresponda, para poder hacer al cálculo (""A, B o C"" la que se tenia antes de Homologarlas en 2012)")> ByVal ZonaDeSMG As String,
                                  <ExcelArgument(Description:="Ingrese ó indique la UBICACIÓN o Zona de Trabajo: ""Resto del País"" o ""Frontera Norte"", para calcular y/o elegir  el Salario Mínimo General de Zona (SMG) que aplica al cálculo de las Cuotas Obrero-Patronales correspondientes")> ByVal Localidad As String) As Double

        ValidaUsuario()
        Dim ZZonaSMG As Integer

        ' SalDiarCtr keeps the entered daily wage for the zero test, because SalarioDiario is
        ' overwritten below.
        Dim SalDiarCtr As Double = SalarioDiario
        Dim Ano As Integer = DateAndTime.Year(FechaDeseada)
        Dim Mes As Integer = DateAndTime.Month(FechaDeseada)
        Dim Dia As Integer = DateAndTime.Day(FechaDeseada)
        ' SMGBase stays 0 for an unrecognised Localidad, and then the floors below do nothing.
        Dim SMGBase As Double

        If ZonaDeSMG = "A" Or ZonaDeSMG = "a" Then ZZonaSMG = 1
        If ZonaDeSMG = "B" Or ZonaDeSMG = "b" Then ZZonaSMG = 2
        If ZonaDeSMG = "C" Or ZonaDeSMG = "c" Then ZZonaSMG = 3

        If Localidad = "Resto del País" Or Localidad = "Resto del Pais" Or Localidad = "RESTO DEL PAÍS" Or Localidad = "RESTO DEL PAIS" Then
            SMGBase = SalarioMinimoMexico(Ano, Mes, Dia, ZZonaSMG, 1)
        Else
            If Localidad = "Frontera Norte" Or Localidad = "FRONTERA NORTE" Then
                SMGBase = SalarioMinimoFrontera(Ano, Mes, Dia, ZZonaSMG, 1)
            End If
        End If

        '  Si el SDI es mayor  al SBC Se lava el dato por el SDI
        '  Si SalBasCotiz es menor al SDI lo ligamos de igual manera
        If SalarioDiario <= SalBasCotiz Then SalarioDiario = SalBasCotiz
        ' As in CuotasImssInfonObr, the daily wage is first raised to the SBC and then both are
        ' raised to the minimum. For example, SD 80, SBC 90 and SMG 100 give 100 for both.
        If SalarioDiario < SMGBase Then SalarioDiario = SMGBase
        If SalBasCotiz < SMGBase Then SalBasCotiz = SMGBase

        Dim SalDiRe As Double = Math.Round(SalarioDiario, 2)

        ' An entered wage equal to the minimum returns 0 whatever the SBC. So does an SBC at or
        ' below the minimum, because it has just been raised to exactly the minimum.
        If SalDiarCtr = SMGBase Or SalDiRe = SMGBase Or SMGBase = SalBasCotiz Then
            '  Si SDI = a SMG Matamos calculos
            Return 0#
        Else
            ' The date chooses the minimum above but is not passed to this routine. Only the days,
            ' the floored SBC and the minimum reach it.
            Return CuotaInfonObr(DiasDelPeriodo, SalBasCotiz, SMGBase)
        End If

    End Function

    ''' <summary>
    ''' Calcula las cuotas al INFONAVIT; para provisionar el pago del Patrón, es el TOTAL de las Cuotas a su Cargo, en UN Periodo BIMESTRAL determinado y/ó algún Periodo en especifico, debe indicar los Montos que correspondan y/ó le sean Aplicables
    ''' </summary>
    ''' <param name="SalarioDiario">Monto del Salario Diario base que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para esta prestación (Art. 36 de la LSS)</param>
    ''' <param name="FechaDeseada">Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene</param>
    ''' <param name="DiasDelPeriodo">Ingrese el número de Días a los que se Calcularan Las Cuotas del INFONAVIT del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse</param>
    ''' <param name="SalBasCotiz">Ingrese ó indique el Monto del Salario Base de Cotización (SBC) o de Aportación (SBA), con el que cotiza ó cotizó realmente el Trabajador(a)</param>
    ''' <param name="ZonaDeSMG">Zona HISTORICA a considerar, para buscar el Salario Minimo General de la Zona y/o de la UMA que corresponda, para poder hacer al cálculo (&quot;A, B o C&quot; la que se tenia antes de Homologarlas en 2012)</param>
    ''' <param name="Localidad">Ingrese ó indique la UBICACIÓN o Zona de Trabajo: &quot;Resto del País&quot; o &quot;Frontera Norte&quot;, para calcular y/o elegir  el Salario Mínimo General de Zona (SMG) que aplica al cálculo de las Cuotas Obrero-Patronales correspondientes</param>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Calcula las cuotas al INFONAVIT; para provisionar el pago del Patrón, es el TOTAL de las Cuotas a su Cargo, en UN Periodo BIMESTRAL determinado y/ó algún Periodo en especifico, debe indicar los Montos que correspondan y/ó le sean Aplicables", HelpTopic:="https://ayuda.example/cuotas-totales-al-infonavit-parte-patronal.html")>
    Public Function CuotasInfonavPat(<ExcelArgument(Description:="Monto del Salario Diario base que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para esta prestación (Art. 36 de la LSS)")> ByVal SalarioDiario As Double,
                                  <ExcelArgument(Description:="Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene")> ByVal FechaDeseada As Date,
                                  <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas del INFONAVIT del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double,
                                  <ExcelArgument(Description:="Ingrese ó indique el Monto del Salario Base de Cotización (SBC) o de Aportación (SBA), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
                                  <ExcelArgument(Description:="Zona HISTORICA a considerar, para buscar el Salario Minimo General de la Zona y/o de la UMA que corresponda, para poder hacer al cálculo (""A, B o C"" la que se tenia antes de Homologarlas en 2012)")> ByVal ZonaDeSMG As String,
                                  <ExcelArgument(Description:="Ingrese ó indique la UBICACIÓN o Zona de Trabajo: ""Resto del País"" o ""Frontera Norte"", para calcular y/o elegir  el Salario Mínimo General de Zona (SMG) que aplica al cálculo de las Cuotas Obrero-Patronales correspondientes")> ByVal Localidad As String) As Double

        Dim ZZonaSMG As Integer

        Dim Ano As Integer = DateAndTime.Year(FechaDeseada)
        Dim Mes As Integer = DateAndTime.Month(FechaDeseada)
        Dim Dia As Integer = DateAndTime.Day(FechaDeseada)
        Dim Infon As Double
        Dim InfonPat As Double
        ' SalDiarCtr keeps the entered wage for the branch test, because SalarioDiario is raised
        ' below.
        Dim SalDiarCtr As Double = SalarioDiario
        Dim SMGBase As Double

        If ZonaDeSMG = "A" Or ZonaDeSMG = "a" Then ZZonaSMG = 1
        If ZonaDeSMG = "B" Or ZonaDeSMG = "b" Then ZZonaSMG = 2
        If ZonaDeSMG = "C" Or ZonaDeSMG = "c" Then ZZonaSMG = 3

        If Localidad = "Resto del País" Or Localidad = "Resto del Pais" Or Localidad = "RESTO DEL PAÍS" Or Localidad = "RESTO DEL PAIS" Then
            SMGBase = SalarioMinimoMexico(Ano, Mes, Dia, ZZonaSMG, 1)
        ElseIf Localidad = "Frontera Norte" Or Localidad = "FRONTERA NORTE" Then
            SMGBase = SalarioMinimoFrontera(Ano, Mes, Dia, ZZonaSMG, 1)
        End If

        ' Si el SDI es mayor  al SBC Se lava el dato por el SDI
        ' Si SalBasCotiz es menor al SMG del Periodo calculado, lavar Valor del SBC, tomando como válido el SMG... 
        If SalarioDiario <= SalBasCotiz Then SalarioDiario = SalBasCotiz
        ' The daily wage is raised to the SBC first and then to the minimum, so the rounded test
        ' below sees at least the larger of the two.
        If SalarioDiario < SMGBase Then SalarioDiario = SMGBase
        If SalBasCotiz < SMGBase Then SalBasCotiz = SMGBase

        Dim SalDiRe As Double = Math.Round(SalarioDiario, 2)

        ' Under the same condition that returns 0 in CuotasInfonObr, this function returns the
        ' worker share plus the employer share. Otherwise it returns only the employer share.
        If SalDiarCtr = SMGBase Or SalDiRe = SMGBase Or SMGBase = SalBasCotiz Then
            Infon = CuotaInfonObr(DiasDelPeriodo, SalBasCotiz, SMGBase)
            ' CuotasInfonPat takes the SBC before the days, which is the opposite order to
            ' CuotaInfonObr. It receives year and month but no day. Both values are Double, so
            ' swapping them would still compile.
            InfonPat = CuotasInfonPat(Ano, Mes, SalBasCotiz, DiasDelPeriodo, SMGBase)
            Return Infon + InfonPat
        Else
            ' Employer share only, with the same argument order as above.
            Return CuotasInfonPat(Ano, Mes, SalBasCotiz, DiasDelPeriodo, SMGBase)
        End If

    End Function


#End Region


#Region "Consolidadas"

    ''' <summary>
    ''' Cuota Fija sobre Enfermedades y Maternidad; Importe a pagar mensualmente, aplicable a la Prima porcentual del SMGDF o UMA, del Ejercicio a calcular, por cada día que cotice el trabajador (Art. 106 Fracción I LSS y Art. Décimo Noveno Transitorio de la LSS)
    ''' </summary>
    ''' <param name="FechaDeseada">Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene</param>
    ''' <param name="DiasDelPeriodo">Ingrese el número de Días a los que se Calculara La Cuota fija Patronal ó señale la Celda que lo contiene, con el puntero de Mouse</param>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Cuota Fija sobre Enfermedades y Maternidad; Importe a pagar mensualmente, aplicable a la Prima porcentual del SMGDF o UMA, del Ejercicio a calcular, por cada día que cotice el trabajador (Art. 106 Fracción I LSS y Art. Décimo Noveno Transitorio de la LSS)", HelpTopic:="https://ayuda.example/cuota-fija-de-enfermedades-y-maternidad.html")>
    Public Function CuotaFijaDeEnfyMat(<ExcelArgument(Description:="Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene")> ByVal FechaDeseada As Date,
                                        <ExcelArgument(Description:="Ingrese el número de Días a los que se Calculara La Cuota fija Patronal ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double) As Double
        ValidaUsuario()
        Dim Ano As Integer = DateAndTime.Year(FechaDeseada)
        Dim Mes As Integer = DateAndTime.Month(FechaDeseada)
        Dim Dia As Integer = DateAndTime.Day(FechaDeseada)

        ' This fixed quota depends only on the date and the day count. No wage, zone or location
        ' takes part.
        Return CuotaFijaEnfyMat(Ano, Mes, Dia, DiasDelPeriodo)

    End Function

    ''' <summary>
    ''' Cuota Excedente sobre Enfermedades y Maternidad; parte Patronal, pago mensual aplicable al salario base de cotización cuando éste sea superior a tres SMGDF o UMA, (Artículo 106 Fracción II). Y (Artículo Décimo Noveno Transitorio de la LSS)
    ''' </summary>
    ''' <param name="FechaDeseada">Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene</param>
    ''' <param name="SalBasCotiz">Ingrese el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)</param>
    ''' <param name="DiasDelPeriodo">Ingrese el número de Días a los que se Calcularan Las Cuotas Patronales en favor del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse</param>
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="Cuota Excedente sobre Enfermedades y Maternidad; parte Patronal, pago mensual aplicable al salario base de cotización cuando éste sea superior a tres SMGDF o UMA, (Artículo 106 Fracción II). Y (Artículo Décimo Noveno Transitorio de la LSS)", HelpTopic:="https://ayuda.example/cuota-exedente-de-enfermedades-y-maternidad-1.html")>
    Public Function CuotaExedDeEnfyMatPat(<ExcelArgument(Description:="Ingrese la FECHA que desea calcular (1997-al Año en CURSO o Actual) en Formato: DD/MM/AAA, para utilizar el Salario Mínimo General del Distrito Federal o del UMA correspondiente ó señale la Celda que lo contiene")> ByVal FechaDeseada As Date,
                                          <ExcelArgument(Description:="Ingrese el Monto del Salario Base de Cotización (SBC), con el que cotiza ó cotizó realmente el Trabajador(a)")> ByVal SalBasCotiz As Double,
                                         <ExcelArgument(Description:="Ingrese el número de Días a los que se Calcularan Las Cuotas Patronales en favor del Trabajador ó señale la Celda que lo contiene, con el puntero de Mouse")> ByVal DiasDelPeriodo As Double) As Double
        Dim Ano As Integer = DateAndTime.Year(FechaDeseada)
        Dim Mes As Integer = DateAndTime.Month(FechaDeseada)
        Dim Dia As Integer = DateAndTime.Day(FechaDeseada)
        ' No minimum wage lookup or floor is applied here. The SBC reaches the excess quota
        ' exactly as entered, so a value of 0 or below is passed unchanged.
        Return CuotaExedEnfyMatPat(Ano, Mes, Dia, SalBasCotiz, DiasDelPeriodo)
    End Function

#End Region

End Module
