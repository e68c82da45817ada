' Exposes payroll and tax lookups as Excel worksheet functions through Excel-DNA, so a cell
' formula calls each public function directly with dates, zone letters, amounts and an answer
' selector. The code here only reshapes inputs: it splits dates into year, month and day integers
' and maps a zone letter A, B or C to 1, 2 or 3, then passes them to a module routine whose return
' value becomes the cell result. Seven of the twelve functions call ValidaUsuario before any of
' this. The three update functions return 0 without calling their routine when the start date is
' after the end date, or when the end date's month is later than the current month. These
' functions hold no state of their own between calls.
#Region "Option - Import - Namespace"
#Region "Imports"

Imports ExcelDna.Integration

#End Region
#End Region

Partial Public Module InterfasesCpp
#Region "----- Interfases desde C++ hacia las rutinas de VBA Excel -----"
    '------------------ Buscadores  ------------------
    <ExcelFunction(Category:="TELRARA-Buscadores", Description:="Muestra el número de Días que tiene el Ejercicio, en acuerdo a la fecha base del calculo",
                       HelpTopic:="https://ayuda.calculos-nomina.example/dias-de-ejercicio-anual.html")>
    Public Function DiasDelEjercicio(<ExcelArgument(Description:="Ingrese la Fecha deseada, como busqueda (1900-2200), para establecer el numero de días que integran el Ejercicio ó señale la Celda que la contiene")> FechaDeseada As Date) As Integer

        ' Runs before the year is taken, so ValidaUsuario is reached on every evaluation of this
        ' worksheet function, ahead of the lookup.
        Call ValidaUsuario()

        ' Only the year is kept, so any day of the same year gives the same result: 15/03/2024 and
        ' 31/12/2024 both pass 2024.
        Dim elEjercicio As Integer = DateAndTime.Year(FechaDeseada)

        ' Assigning to the function name sets the cell's return value. The year is not
        ' range-checked here, so any year the Date holds reaches SonLosDiasDelEjercicio.
        DiasDelEjercicio = SonLosDiasDelEjercicio(elEjercicio)

    End Function

    ''' <summary>
    ''' The ExcelFunction attribute registers this as a worksheet function in the TELRARA-Buscadores
    ''' category. The Description and ExcelArgument texts are what Excel's function wizard shows for
    ''' it and its arguments.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Buscadores", Description:="Muestra el Salario Mínimo General actualizado de la Zona ó Área Geográfica del Contribuyente, Calcula algunos importes exentos que corresponden a los Ejercicios solicitados y/ó aplicables a la Ley del Impuesto Sobre la Renta",
                    HelpTopic:="https://ayuda.calculos-nomina.example/salario-minimo-area-vigente.html")>
    Public Function SalarioMinimoAreaVigente(<ExcelArgument(Description:="Ingrese la Fecha deseada, como busqueda (1993-Año EN CURSO o Actual), para utilizar el Salario Mínimo General correspondiente  ó señale la Celda que la contiene")> FechaDeseada As Date,
                                             <ExcelArgument(Description:="Ingrese ó indique la celda que contiene la Zona Geográfica ACTUAL (en acuerdo con la Fecha deseada) del Salario Mínimo aplicable al Trabajador, solo considere valores Alfabeticos como: ""A"", ""B"" ó ""C"" (sin las Comillas)")> ZonaDelSalarioMinimo As String,
                                             <ExcelArgument(Description:="Ingrese ó indique la celda que contiene la Respuesta esperada, solo valores numéricos: 1.- El SMGZ, 2.- 9 SMGZ, 3.- 15 SMGZ, 4.- 30 SMGZ, 5.- 90 SMGZ, 6.- 1 DSMGEA y 7.- 7 DSMGEA")> Respuesta As Integer) As Double


        Call ValidaUsuario()

        ' The date is split into three integers because SalarioMinimoGeneral takes year, month and
        ' day as separate arguments.
        Dim elAño As Integer = DateAndTime.Year(FechaDeseada)
        Dim elMes As Integer = DateAndTime.Month(FechaDeseada)
        Dim elDia As Integer = DateAndTime.Day(FechaDeseada)

        ' Keeps its default of 0 when the zone text matches none of the branches below, including
        ' an empty string, and that 0 is forwarded unchanged.
        Dim zonaElSMG As Integer

        ' Only an exact one-letter match counts, with upper and lower case listed explicitly. "A "
        ' with a trailing space, or "AA", leaves the zone at 0.
        If ZonaDelSalarioMinimo = "A" Or ZonaDelSalarioMinimo = "a" Then

            zonaElSMG = 1

        ElseIf ZonaDelSalarioMinimo = "B" Or ZonaDelSalarioMinimo = "b" Then

            zonaElSMG = 2

        ElseIf ZonaDelSalarioMinimo = "C" Or ZonaDelSalarioMinimo = "c" Then

            zonaElSMG = 3

        End If

        ' Arguments go as year, month, day, zone, selector. Respuesta is not checked against the
        ' listed 1 to 7 here, so any integer reaches SalarioMinimoGeneral unchanged.
        SalarioMinimoAreaVigente = SalarioMinimoGeneral(elAño, elMes, elDia, zonaElSMG, Respuesta)

    End Function

    ''' <summary>
    ''' Same parameters and flow as SalarioMinimoAreaVigente, but the zone is read as the historical
    ''' one and the call goes to SalarioMinimoFrontera. Its argument help also lists selectors 0 and
    ''' 8.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Buscadores", Description:="Salario Mínimo General de la FRONTERA Norte, actualizado por la Zona ó Área Geográfica HISTORICA del Contribuyente, Calcula algunos importes exentos que corresponden a los Ejercicios solicitados y/ó aplicables a la Ley del Impuesto Sobre la Renta",
                    HelpTopic:="https://ayuda.calculos-nomina.example/salario-minimo-historico-frontera-norte.html")>
    Public Function SalarioMinimoEnFrontera(<ExcelArgument(Description:="Ingrese la Fecha deseada, como busqueda (1993-Año EN CURSO o Actual), para utilizar el Salario Mínimo General ACTUAL correspondiente  ó señale la Celda que la contiene")> FechaDeseada As Date,
                                            <ExcelArgument(Description:="Ingrese la Zona Geográfica HISTORICA (en acuerdo con la Fecha deseada) del Salario Mínimo aplicable al Trabajador, solo considere valores Alfabeticos como: ""A"", ""B"" ó ""C"" (sin las Comillas)")> ZonaHistSalarioMinimo As String,
                                            <ExcelArgument(Description:="Ingrese la Respuesta esperada, en UN valor numérico: 0.- NumDeZonaActual, 1.- El SMGZ, 2.- 9 SMGZ, 3.- 15 SMGZ, 4.- 30 SMGZ, 5.- 90 SMGZ, 6.- 1 DSMGEA, 7.- 7 DSMGEA y 8.- Último Porc. Inflac. ANUAL")> Respuesta As Integer) As Double


        Call ValidaUsuario()

        ' Split into year, month and day for SalarioMinimoFrontera, with the same layout as the
        ' other salary lookups.
        Dim elAño As Integer = DateAndTime.Year(FechaDeseada)
        Dim elMes As Integer = DateAndTime.Month(FechaDeseada)
        Dim elDia As Integer = DateAndTime.Day(FechaDeseada)

        Dim zonaElSMG As Integer

        ' Same letter-to-number mapping as the other salary functions. An unmatched or empty
        ' letter leaves zonaElSMG at 0. The copies of this mapping must stay in step if a zone is
        ' added.
        If ZonaHistSalarioMinimo = "A" Or ZonaHistSalarioMinimo = "a" Then

            zonaElSMG = 1

        ElseIf ZonaHistSalarioMinimo = "B" Or ZonaHistSalarioMinimo = "b" Then

            zonaElSMG = 2

        ElseIf ZonaHistSalarioMinimo = "C" Or ZonaHistSalarioMinimo = "c" Then

            zonaElSMG = 3

        End If

        ' The three worksheet parameters keep the same order as SalarioMinimoAreaVigente, so one
        ' set of cells can feed any of the salary lookups.
        SalarioMinimoEnFrontera = SalarioMinimoFrontera(elAño, elMes, elDia, zonaElSMG, Respuesta)
    End Function

    ''' <summary>
    ''' Differs from SalarioMinimoEnFrontera only in the routine it calls, SalarioMinimoMexico. The
    ''' parameters and selector list are the same.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Buscadores", Description:="Salario Mínimo General en el RESTO de México, actualizado por la Zona ó Área Geográfica HISTORICA del Contribuyente, Calcula algunos importes exentos que corresponden a los Ejercicios solicitados y/ó aplicables a la Ley del Impuesto Sobre la Renta",
                    HelpTopic:="https://ayuda.calculos-nomina.example/salario-minimo-historico-pais.html")>
    Public Function SalarioMinimoPais(<ExcelArgument(Description:="Ingrese la Fecha deseada, como busqueda (1993-Año EN CURSO o Actual), para utilizar el Salario Mínimo General ACTUAL correspondiente  ó señale la Celda que la contiene")> FechaDeseada As Date,
                                      <ExcelArgument(Description:="Ingrese la Zona Geográfica HISTORICA (en acuerdo con la Fecha deseada) del Salario Mínimo aplicable al Trabajador, solo considere valores Alfabeticos como: ""A"", ""B"" ó ""C"" (sin las Comillas)")> ZonaHistSalarioMinimo As String,
                                        <ExcelArgument(Description:="Ingrese la Respuesta esperada, en UN valor numérico: 0.- NumDeZonaActual, 1.- El SMGZ, 2.- 9 SMGZ, 3.- 15 SMGZ, 4.- 30 SMGZ, 5.- 90 SMGZ, 6.- 1 DSMGEA, 7.- 7 DSMGEA y 8.- Último Porc. Inflac. ANUAL")> Respuesta As Integer) As Double

        ' These are declared first and filled after ValidaUsuario, unlike the other salary
        ' functions, which set them on declaration. The values produced are the same.
        Dim elAño As Integer
        Dim elMes As Integer
        Dim elDia As Integer

        Dim zonaElSMG As Integer

        Call ValidaUsuario()

        '    Toma la Fecha deseada
        elAño = DateAndTime.Year(FechaDeseada)
        elMes = DateAndTime.Month(FechaDeseada)
        elDia = DateAndTime.Day(FechaDeseada)
        '-----------------------------------------------

        '    Busca la Zona X del Area Geografica para su Calculo.

        If ZonaHistSalarioMinimo = "A" Or ZonaHistSalarioMinimo = "a" Then

            zonaElSMG = 1

        ElseIf ZonaHistSalarioMinimo = "B" Or ZonaHistSalarioMinimo = "b" Then

            zonaElSMG = 2

        ElseIf ZonaHistSalarioMinimo = "C" Or ZonaHistSalarioMinimo = "c" Then

            zonaElSMG = 3

        End If

        ' The argument order matches SalarioMinimoGeneral and SalarioMinimoFrontera: year, month,
        ' day, zone, selector.
        SalarioMinimoPais = SalarioMinimoMexico(elAño, elMes, elDia, zonaElSMG, Respuesta)

    End Function

    ''' <summary>
    ''' Takes a single date and returns the index found for its month.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Buscadores", Description:="Busca el Índice Nacional de Precios al Consumidor deseado (INPC) Base 2da. Qna. de Julio 2018, desde el Año 1969 al Año en CURSO o Actual, los Registros se actualizan MENSUALMENTE, su uso puede ser aplicado a búsquedas en modo masivo",
                       HelpTopic:="https://ayuda.calculos-nomina.example/buscar-el-inpc.html")>
    Public Function BuscarINPC(<ExcelArgument(Description:="Ingrese la FECHA completa del Indice que desea buscar, en Formato (DD/MM/AAAA) en modo numérico desde el Año 1969 al Año en CURSO o Actual")> FechaDeseada As Date) As Double

        Call ValidaUsuario()

        ' The day is dropped because the index is looked up by year and month only. 01/05/2020 and
        ' 31/05/2020 give the same value.
        Dim elAño As Integer = DateAndTime.Year(FechaDeseada)
        Dim elMes As Integer = DateAndTime.Month(FechaDeseada)

        ' BuscaINPC receives year then month. No year range is enforced here, despite the 1969
        ' lower bound in the argument help.
        BuscarINPC = BuscaINPC(elAño, elMes)

    End Function


    '------------------ Impuestos  ------------------
    <ExcelFunction(Category:="TELRARA-Impuestos", Description:="Calcula la Actualización Fiscal y los Recargos; de Contribuciones pagadas de forma extemporánea, también busca y asigna automáticamente los INPC en BASE a la Versión de la Segunda Quincena de Julio de 2018, al igual que la tasa de recargo",
                       HelpTopic:="https://ayuda.calculos-nomina.example/actualizar-contribucion.html")>
    Public Function ActualizarContrib(<ExcelArgument(Description:="Ingrese la FECHA completa del DIA EN QUE SE DEBIA PAGAR la contribución (Formato: DD/MM/AAAA)")> FechaOriginalDelPago As Date, <ExcelArgument(Description:="Ingrese la FECHA completa del DIA EN QUE PAGARA la contribución (Formato: DD/MM/AAAA)")> FechaEnQueSePagara As Date,
                                      <ExcelArgument(Description:="Respuesta: 1-Contrib Actualiz, 2-Parte Actualiz, 3-Recargos, 4-Total a Pagar, 5-INPC Mes Ant Pago, 6-INPC Mes Ant Origen, 7-Fact de Actualiz, 8-Meses al 2017, 9-Tasa Recargos al 2017, 10-Meses desde 2018, 11-Tasa Recargos desde 2018, 12-Tasa TOTAL de Recargos")> Respuesta As Integer,
                                      <ExcelArgument(Description:="Ingrese el importe de la Contribución a la que se van a calcular la Actualización y los Recargos correspondientes a las mismas Fechas (De 2015 al Año en CURSO o Actual)")> Contribucion As Double) As Double


        Dim elAñoOrigen As Integer
        Dim elMesOrigen As Integer
        Dim elDiaOrigen As Integer
        Dim elAñoPago As Integer
        Dim elMesPago As Integer
        Dim elDiaPago As Integer
        ' Read on every call, so the future-month cutoff below moves with the system clock.
        ' Date.Now is local time.
        Dim FechaActual As Date = Date.Now


        ' A payment date earlier than the due date yields 0 instead of a negative period. Equal
        ' dates, and a due date on an earlier day of the same month, pass through to the
        ' calculation.
        If FechaOriginalDelPago > FechaEnQueSePagara Then

            ActualizarContrib = 0

        ElseIf (FechaEnQueSePagara.Year * 12 + FechaEnQueSePagara.Month) > (FechaActual.Year * 12 + FechaActual.Month) Then

            ' Months are compared as Year*12+Month. A payment in 03/2024 evaluated in 02/2024
            ' gives 24291 > 24290, so the result is 0. Any day within the current month is
            ' accepted, even one later than today.
            ActualizarContrib = 0

        Else

            ' Both dates are split only after both guards pass, so the routine is never called for
            ' rejected dates.
            elAñoOrigen = DateAndTime.Year(FechaOriginalDelPago)
            elMesOrigen = DateAndTime.Month(FechaOriginalDelPago)
            elDiaOrigen = DateAndTime.Day(FechaOriginalDelPago)
            elAñoPago = DateAndTime.Year(FechaEnQueSePagara)
            elMesPago = DateAndTime.Month(FechaEnQueSePagara)
            elDiaPago = DateAndTime.Day(FechaEnQueSePagara)

            ' The order is origin year, month, day, then payment year, month, day, then Respuesta
            ' and the amount. Respuesta picks one of the twelve listed outputs and is not
            ' range-checked here.
            ActualizarContrib = ActualizaContrib(elAñoOrigen, elMesOrigen, elDiaOrigen, elAñoPago, elMesPago, elDiaPago, Respuesta, Contribucion)

        End If

    End Function

    ''' <summary>
    ''' Same guards and date split as ActualizarContrib, forwarding to ActualizaMod40. Its selector
    ''' list has ten entries instead of twelve.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Impuestos", Description:="Calcula la Actualización Fiscal y los Recargos; de las Cuotas de la Modalidad 40 del IMSS; pagadas de forma extemporánea, y también busca y asigna automáticamente los INPC en BASE a la Versión de la Segunda Quincena de Julio de 2018",
                       HelpTopic:="https://ayuda.calculos-nomina.example/actualizar-cuota-modalidad-40.html")>
    Public Function ActualizarMod40(<ExcelArgument(Description:="Ingrese la FECHA completa del DIA EN QUE SE DEBIAN PAGAR las Cuotas de la Modalidad 40 del IMSS (Formato: DD/MM/AAAA)")> FechaOriginalDelPago As Date, <ExcelArgument(Description:="Ingrese la FECHA completa del DIA EN QUE SE PAGARAN, las Cuotas de la Modalidad 40 del IMSS (Formato: DD/MM/AAAA)")> FechaEnQueSePagara As Date,
                                    <ExcelArgument(Description:="Respuesta: 1-Pago Actualizado, 2-Parte Actualiz, 3-Recargos, 4-Total a Pagar, 5-INPC Mes Ant Pago, 6-INPC Mes Ant Origen, 7-Fact de Actualiz, 8-Meses Calculo, 9-Tasa de Recargos, 10-Tasa TOTAL de Recargos")> Respuesta As Integer,
                                     <ExcelArgument(Description:="Ingrese el importe de las Cuotas de la Modalidad 40 del IMSS, al que se va a calcular la Actualización y/o Recargos (De 2019 al Año en CURSO o Actual)")> ImportePorPagar As Double) As Double

        Dim elAñoOrigen As Integer
        Dim elMesOrigen As Integer
        Dim elDiaOrigen As Integer
        Dim elAñoPago As Integer
        Dim elMesPago As Integer
        Dim elDiaPago As Integer
        ' Taken per call. Only its year and month matter to the cutoff test below.
        Dim FechaActual As Date = Date.Now

        ' Payment before the due date returns 0. Equal dates continue to the calculation.
        If FechaOriginalDelPago > FechaEnQueSePagara Then

            ActualizarMod40 = 0

        ElseIf (FechaEnQueSePagara.Year * 12 + FechaEnQueSePagara.Month) > (FechaActual.Year * 12 + FechaActual.Month) Then

            ' Same month-index test as ActualizarContrib: a payment month after the current month
            ' gives 0, while any day of the current month is allowed.
            ActualizarMod40 = 0

        Else
            elAñoOrigen = DateAndTime.Year(FechaOriginalDelPago)
            elMesOrigen = DateAndTime.Month(FechaOriginalDelPago)
            elDiaOrigen = DateAndTime.Day(FechaOriginalDelPago)
            elAñoPago = DateAndTime.Year(FechaEnQueSePagara)
            elMesPago = DateAndTime.Month(FechaEnQueSePagara)
            elDiaPago = DateAndTime.Day(FechaEnQueSePagara)

            ' The argument layout matches ActualizaContrib, with ImportePorPagar last.
            ActualizarMod40 = ActualizaMod40(elAñoOrigen, elMesOrigen, elDiaOrigen, elAñoPago, elMesPago, elDiaPago, Respuesta, ImportePorPagar)

        End If


    End Function

    ''' <summary>
    ''' Same flow as the two functions above, but the end date is a destination date rather than a
    ''' payment date, and the routine is ActualizaValor with six selectors.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Impuestos", Description:="Calcula la Actualización Fiscal de un VALOR; desde un Fecha de Origen, hasta una Fecha de destino como ACTUALIZACIÓN y al mismo tiempo busca y asigna automáticamente los INPC en BASE a la Versión de la Segunda Quincena de Julio de 2018",
                       HelpTopic:="https://ayuda.calculos-nomina.example/actualizar-un-valor.html")>
    Public Function ActualizarValor(<ExcelArgument(Description:="Ingrese la FECHA de ORIGEN completa; del Importe o VALOR, a ACTUALIZAR en (Formato: DD/MM/AAAA) desde el Año 1969, al Año en Curso o ACTUAL")> FechaOriginalDelValor As Date, <ExcelArgument(Description:="Ingrese la FECHA de DESTINO completa; del DIA al que se ACTUALIZARA, el Importe o VALOR en (Formato: DD/MM/AAAA) desde el Año 1969, al Año en Curso o ACTUAL")> FechaDeDestinoDelValor As Date,
                                     <ExcelArgument(Description:="Respuesta esperada: 1.- Importe Actualizado, 2.- Parte Actualizada, 3.- INPC Mes de Actualización, 4.- INPC Mes del Origen, 5.- Factor de Actualización, 6.- Meses de Actualización")> Respuesta As Integer,
                                     <ExcelArgument(Description:="Ingrese el importe del VALOR, al que se va a calcular la Actualización correspondiente (Desde el  1969 al Año en CURSO o Actual)")> ImporteDeOrigen As Double) As Double

        Dim elAñoOrigen As Integer
        Dim elMesOrigen As Integer
        Dim elDiaOrigen As Integer
        Dim elAñoDestino As Integer
        Dim elMesDestino As Integer
        Dim elDiaDestino As Integer
        Dim FechaActual As Date = Date.Now

        ' A destination before the origin returns 0. Equal dates reach ActualizaValor, which then
        ' works over a zero-length span.
        If FechaOriginalDelValor > FechaDeDestinoDelValor Then

            ActualizarValor = 0

        ElseIf (FechaDeDestinoDelValor.Year * 12 + FechaDeDestinoDelValor.Month) > (FechaActual.Year * 12 + FechaActual.Month) Then

            ' Rejects destination months after the current month. For example, a destination of
            ' 01/2025 evaluated during 12/2024 gives 24301 > 24300, so the result is 0.
            ActualizarValor = 0

        Else

            elAñoOrigen = DateAndTime.Year(FechaOriginalDelValor)
            elMesOrigen = DateAndTime.Month(FechaOriginalDelValor)
            elDiaOrigen = DateAndTime.Day(FechaOriginalDelValor)
            elAñoDestino = DateAndTime.Year(FechaDeDestinoDelValor)
            elMesDestino = DateAndTime.Month(FechaDeDestinoDelValor)
            elDiaDestino = DateAndTime.Day(FechaDeDestinoDelValor)

            ' Origin parts, then destination parts, each in year, month, day order, followed by
            ' Respuesta and the amount.
            ActualizarValor = ActualizaValor(elAñoOrigen, elMesOrigen, elDiaOrigen, elAñoDestino, elMesDestino, elDiaDestino, Respuesta, ImporteDeOrigen)

        End If

    End Function

    '------------------ Utilerías  ------------------
    <ExcelFunction(Category:="TELRARA-Utilerías", Description:="Genera la Antigüedad del Trabajador; a la Fecha ACTUAL, en Años cumplidos y busca los días de Vacaciones de Ley, que le corresponden",
                       HelpTopic:="https://ayuda.calculos-nomina.example/antiguedad-y-dias-de-vacaciones-a-fecha-actual.html")>
    Public Function AntyDiasVacFechAct(<ExcelArgument(Description:="Indique la Fecha de Ingreso del Trabajador (Formato: DD/MM/AAAA) que servirá de base para calcular la antigüedad y su correspondiente periodo vacacional")> FechaDeIngreso As Date, <ExcelArgument(Description:="Ingrese EL número que corresponda a la Respuesta de cálculo deseada: 1.- La Antigüedad, 2.- Los Días De Vacaciones")> Respuesta As Integer) As Integer

        ' Only the entry date is passed on. No calculation date is supplied by this function.
        Call ValidaUsuario()

        Dim elAñoIngreso As Integer = DateAndTime.Year(FechaDeIngreso)
        Dim elMesIngreso As Integer = DateAndTime.Month(FechaDeIngreso)
        Dim elDiaIngreso As Integer = DateAndTime.Day(FechaDeIngreso)

        ' The argument order here is day, month, year, the reverse of the salary and update calls
        ' above. CInt rounds any fractional result half to even, so 2.5 becomes 2 and 3.5 becomes
        ' 4.
        AntyDiasVacFechAct = CInt(AntigyDiasVacFechAct(elDiaIngreso, elMesIngreso, elAñoIngreso, Respuesta))

    End Function

    <ExcelFunction(Category:="TELRARA-Utilerías", Description:="Genera la Antigüedad del Trabajador; a la Fecha de Calculo deseado, en Años cumplidos y busca los días de Vacaciones de Ley, que le corresponden",
                   HelpTopic:="https://ayuda.calculos-nomina.example/antiguedad-y-dias-de-vacaciones-a-fecha-actual.html")>
    Public Function AntyDiasVacFechCalc(<ExcelArgument(Description:="Indique la Fecha de Ingreso del Trabajador (Formato: DD/MM/AAAA) que servirá de base para calcular la antigüedad y su correspondiente periodo vacacional")> FechaDeIngreso As Date, <ExcelArgument(Description:="Indique la Fecha de CALCULO deseado (Formato: DD/MM/AAAA) que servirá como base especifico, la antigüedad y su correspondiente periodo vacacional a UNA fecha deseada")> FechaDeCalculo As Date, <ExcelArgument(Description:="Ingrese EL número que corresponda a la Respuesta de cálculo deseada: 1.- La Antigüedad, 2.- Los Días De Vacaciones")> Respuesta As Integer) As Integer

        ' Both dates are split into parts. FechaDeCalculo is not compared with FechaDeIngreso
        ' here, so an entry date after the calculation date reaches AntigyDiasVacFechCalc as
        ' given.
        Dim elAñoIngreso As Integer = DateAndTime.Year(FechaDeIngreso)
        Dim elMesIngreso As Integer = DateAndTime.Month(FechaDeIngreso)
        Dim elDiaIngreso As Integer = DateAndTime.Day(FechaDeIngreso)
        Dim elAñoCalculo As Integer = DateAndTime.Year(FechaDeCalculo)
        Dim elMesCalculo As Integer = DateAndTime.Month(FechaDeCalculo)
        Dim elDiaCalculo As Integer = DateAndTime.Day(FechaDeCalculo)


        ' Each date goes day, month, year, with the entry date first, the calculation date second
        ' and Respuesta last. CInt applies the same half-to-even rounding as in
        ' AntyDiasVacFechAct.
        AntyDiasVacFechCalc = CInt(AntigyDiasVacFechCalc(elDiaIngreso, elMesIngreso, elAñoIngreso, elDiaCalculo, elMesCalculo, elAñoCalculo, Respuesta))

    End Function

    ''' <summary>
    ''' Combines a date, a zone letter, a payment type, the amount paid and a daily salary into one
    ''' call. Resultado chooses which of the nine listed figures is returned.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Impuestos", Description:="Calcula y ajusta el Proceso descrito en el Art. 174 del Reglamento aplicable a la Ley del Impuesto Sobre la Renta, como OPCIÓN al cálculo del ISR específico y proporcional a los Pagos Extraordinarios por conceptos Salariales",
                       HelpTopic:="https://ayuda.calculos-nomina.example/pagos-extraordinarios-rlisr.html")>
    Public Function IsrExtraordRLISR(<ExcelArgument(Description:="Ingrese la Fecha que desea calcular, para utilizar la Tarifa de ISR, SPE y SMGZ correspondiente  ó señale la Celda que lo contiene, con el puntero de Mouse")> FechaDeseada As Date,
                                     <ExcelArgument(Description:="1-Base Grav de Prest., 2-Ingreso Mens Ordin, 3-ISR de Ing Mens Ord, 4-Ing Mens Ord Más Prest, 5-ISR de Ing Mens Ord y Prest, 6-Prop Mens Prestac, 7-Difer de ISR Art 174 RLISR Fracc IV, 8-Tasa Grav Aplic, 9-Imp Art 174 aplic")> Resultado As Integer,
                                     <ExcelArgument(Description:="Una la LETRA del Área Geográfica que aplica para el Salario Mínimo correspondiente: ""A"", ""B"" o ""C"" (Se está considerando HISTORICAMENTE el estado ACTUAL de las Homologaciones ocurridas desde 2012)")> AreaGeog As String,
                                     <ExcelArgument(Description:="Un Número en razón de la Prestación pagada: 1.- Aguinaldo, 2.- PTU, 3.- Prima Vacacional")> TipoDePago As Integer,
                                     <ExcelArgument(Description:="Ingrese el Monto del TOTAL de la Prestación para establecer las partes exentas y gravables correspondientes")> MontoDeLaPrestacion As Double,
                                     <ExcelArgument(Description:="Ingrese el Monto del Salario Diario Nominal que le corresponda al Trabajado(a), que será la base de cálculo para los Ingresos Ordinarios del Periodo a calcular")> SalarioDiario As Double) As Double


        ' The single date supplies the year, month and day passed to IsrExtraordinarioRLISR.
        Dim elAño As Integer = DateAndTime.Year(FechaDeseada)
        Dim elMes As Integer = DateAndTime.Month(FechaDeseada)
        Dim elDia As Integer = DateAndTime.Day(FechaDeseada)
        ' Set from AreaGeog below. It stays 0 if the letter is not A, B or C in either case.
        Dim zonaELSMG As Integer

        If AreaGeog = "A" Or AreaGeog = "a" Then

            zonaELSMG = 1

        ElseIf AreaGeog = "B" Or AreaGeog = "b" Then

            zonaELSMG = 2

        ElseIf AreaGeog = "C" Or AreaGeog = "c" Then

            zonaELSMG = 3

        End If

        ' Here the selector comes before the zone, unlike the salary lookups, where it comes
        ' after. TipoDePago, MontoDeLaPrestacion and SalarioDiario follow in that order,
        ' unchecked.
        IsrExtraordRLISR = IsrExtraordinarioRLISR(elAño, elMes, elDia, Resultado, zonaELSMG, TipoDePago, MontoDeLaPrestacion, SalarioDiario)

    End Function

    '------------------ Patronales  ------------------
    <ExcelFunction(Category:="TELRARA-Patronales", Description:="El FactorDeIntFechAct: Es el Factor de Integración a fecha ACTUAL y fijo del Trabajador, CON opciones de ajuste del Aguinaldo, Días de Vacaciones, Prima Vacacional, Prima Dominical, (superiores a los de Ley) más Otros Ingresos y Variables por día",
                       HelpTopic:="https://ayuda.calculos-nomina.example/factor-de-integracion-a-fecha-actual.html")>
    Public Function FactorDeIntFechAct(<ExcelArgument(Description:="Indique la Fecha de Ingreso del Trabajador (Formato: DD/MM/AAAA) que servirá de base para calcular la antigüedad y su correspondiente periodo vacacional")> FechaDeIngreso As Date, <ExcelArgument(Description:="Ingrese EL número que corresponda a la Respuesta de cálculo deseada: 1.- El Factor Total, 2.- Fact Aguin, 3.- Fact Prim Vac, 4.- Fact Prim Dom 5.- La Antigüedad, 6.- Días De Vacaciones")> Respuesta As Integer,
                                       <ExcelArgument(Description:="Ingrese el número de Días de Aguinaldo opcionales; que se deben establecer como base de ESTE cálculo, pero considere que SOLO se tomaran en cuenta, SI SON SUPERIORES A LOS DE LEY")> DiasAguinOpcional As Integer,
                                       <ExcelArgument(Description:="Ingrese el número de Días de Vacaciones opcionales; que se deben establecer como base de ESTE cálculo, pero considere que SOLO se tomaran en cuenta, SI SON SUPERIORES A LOS DE LEY")> DiasVacacOpcional As Integer,
                                       <ExcelArgument(Description:="Ingrese el Porcentaje de Prima Vacacional opcional; que se debe establecer como base de ESTE cálculo, pero considere que SOLO se tomara en cuenta, SI ES SUPERIOR A LA DE LEY. (En formato decimal: 30% es 0.30)")> PrimVacacOpcional As Double,
                                       <ExcelArgument(Description:="SOLO si le es aplicable al Trabajador(a) en modo fijo; sea la de Ley ó sea Superior a la de Ley, Ingrese el Porcentaje de la Prima Dominical opcional que se debe establecer como base de ESTE cálculo")> PrimDominical As Double) As Double


        ' Runs before the entry date is split, as in the other functions that call ValidaUsuario.
        Call ValidaUsuario()

        ' Only the entry date is taken. No calculation date is supplied here.
        Dim elAñoIngreso As Integer = DateAndTime.Year(FechaDeIngreso)
        Dim elMesIngreso As Integer = DateAndTime.Month(FechaDeIngreso)
        Dim elDiaIngreso As Integer = DateAndTime.Day(FechaDeIngreso)

        ' The order is entry day, month, year, then Respuesta, then the four optional values.
        ' Those values are forwarded exactly as entered, and no comparison with statutory days or
        ' percentages happens in this function.
        FactorDeIntFechAct = ElFactorDeIntFechAct(elDiaIngreso, elMesIngreso, elAñoIngreso, Respuesta, DiasAguinOpcional, DiasVacacOpcional, PrimVacacOpcional, PrimDominical)

    End Function


#End Region
End Module
