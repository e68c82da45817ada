' Exposes payroll benefit and day-factor calculations as Excel worksheet functions through
' Excel-DNA. Most functions are thin wrappers: they take the worksheet arguments and pass them, in
' the same order, to a calculation routine with a shortened name, then return that routine's
' Double to the cell. The two overtime functions do more work first. They turn a calculation date
' and a historical zone letter into a minimum-wage figure and a UMA figure by lookup, then hand
' both to one shared overtime routine. In every function the Respuesta argument chooses which
' single figure comes back, so one calculation can feed several cells, each asking for a different
' part. Alimentos, Despensa and PrimaDominical call LasUtilerias.ValidaUsuario before calculating.
Imports ExcelDna.Integration

Partial Public Module InterfasesCpp

    '----------------------------------------------------------------------------------------

    <ExcelFunction(Category:="TELRARA-Nominales", Description:="Calcula el Monto a descontar por concepto Alimentos otorgados al Trabajador(a) en un Periodo determinado, separando el Importe del Periodo, la Parte que NO Integra al SBC y la que SI Integra", HelpTopic:="https://ayuda.calculadora-nomina.example/alimentos.html")>
    Public Function Alimentos(<ExcelArgument(Description:="Un Número en razón del Cálculo que se va a efectuar: 1.- Para el Periodo de Nomina Semanal, 2.- Para la Decenal, 3.- Para la Catorcenal, 4.- Para la Quincenal o 5.- Para la Mensual")> TipoPagoNom As Integer, _
                              <ExcelArgument(Description:="Un Número en razón de la respuesta deseada: 1.- Para obtener el monto del descuento del Periodo, 2.- Para obtener el Importe que NO integra al SBC o 3.- Para obtener la parte ó Importe que SI integra al SBC")> Respuesta As Integer, _
                              <ExcelArgument(Description:="Ingrese el número veces que el Trabajador(a) recibe Alimentos por CADA DÍA que ha laborado")> NumDeAlim As Integer, _
                              <ExcelArgument(Description:="Indique el Importe que se descuenta del pago Nominal, por CADA Alimento que el Trabajador(a) recibe, en el Periodo laboral")> PagoPorAliment As Double, _
                              <ExcelArgument(Description:="Ingrese el Monto del Salario Diario Integrado o Base de Cotización que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para el pago de esta prestación")> SalarioDiarioInt As Double, _
                              <ExcelArgument(Description:="Indique los días a considerar como Periodo Nominal para efectuar el cálculo del descuento deseado, en acuerdo con Tipo de pago que se ingreso en el Primer parámetro antes descrito (Semanal, Decenal, etc.)")> DiasDeCalculo As Double, _
                              <ExcelArgument(Description:="Indique los días del Periodo Nominal que tiene el Trabajador en razón del Pago NORMAL (por Ejemplo): 7 para el  Periodo Semanal, 10 Por el Decenal, 14, 15, 15.2083, 30 o 30.4")> DiasNormalesPorPeriodo As Double, _
                              <ExcelArgument(Description:="Ingrese el Monto del Salario Mínimo General del Distrito Federal o Unidad de Medida y Actualización que le sea aplicable en función de la Fecha que se aplicara al cálculo")> SMGDFoUMA As Double) As Double

        ' ValidaUsuario runs before the calculation, so whatever it checks is settled before
        ' Aliments is reached. If it raises an exception, Excel-DNA shows an error value in the
        ' cell instead of a number.
        LasUtilerias.ValidaUsuario()

        ' Assigning to the function name sets the return value. All eight arguments go to Aliments
        ' in the order they are declared, so adding, removing or reordering a worksheet parameter
        ' must be mirrored in this call. Per the argument text, Respuesta 1 asks for the period
        ' discount, 2 for the part that does not integrate into the SBC, and 3 for the part that
        ' does.
        Alimentos = Aliments(TipoPagoNom, Respuesta, NumDeAlim, PagoPorAliment, SalarioDiarioInt, DiasDeCalculo, DiasNormalesPorPeriodo, SMGDFoUMA)

    End Function
    '----------------------------------------------------------------------------------------

    <ExcelFunction(Category:="TELRARA-Nominales", Description:="Calcula el Monto a descontar por concepto Habitación otorgada al Trabajador(a) en un Periodo determinado, separando el Importe del Periodo, la Parte que NO Integra al SBC y la que SI Integra", HelpTopic:="https://ayuda.calculadora-nomina.example/habitacion.html")>
    Public Function Habitacion(<ExcelArgument(Description:="Un Número en razón del Cálculo que se va a efectuar: 1.- Para el Periodo de Nomina Semanal, 2.- Para la Decenal, 3.- Para la Catorcenal, 4.- Para la Quincenal o 5.- Para la Mensual")> TipoPagoNom As Integer, _
                               <ExcelArgument(Description:="Un Número en razón de la respuesta deseada: 1.- Para obtener el monto del descuento del Periodo, 2.- Para obtener el Importe que NO integra al SBC o 3.- Para obtener la parte ó Importe que SI integra al SBC")> Respuesta As Integer, _
                               <ExcelArgument(Description:="Indique el Importe que se descuenta al Trabajador(a) por el pago Mensual de Habitación que recibe, para calcular su Importe proporcional en el Periodo Nominal laborado")> PagoMensPorHabit As Double, _
                               <ExcelArgument(Description:="Ingrese el Monto del Salario Diario Integrado o Base de Cotización que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para el pago de esta prestación")> SalarioDiarioInt As Double, _
                               <ExcelArgument(Description:="Indique los días a considerar como Periodo Nominal para efectuar el cálculo del descuento deseado, en acuerdo con Tipo de pago que se ingreso en el Primer parámetro antes descrito (Semanal, Decenal, etc.)")> DiasDeCalculo As Double, _
                               <ExcelArgument(Description:="Indique los días del Periodo Nominal que tiene el Trabajador en razón del Pago NORMAL (por Ejemplo): 7 para el  Periodo Semanal, 10 Por el Decenal, 14, 15, 15.2083, 30 o 30.4")> DiasNormalesPorPeriodo As Double, _
                               <ExcelArgument(Description:="Ingrese el Monto del Salario Mínimo General del Distrito Federal o Unidad de Medida y Actualización que le sea aplicable en función de la Fecha que se aplicara al cálculo)")> SMGDFoUMA As Double) As Double

        ' Unlike Alimentos, Habitacion takes a single monthly charge (PagoMensPorHabit) rather
        ' than a count of meals and a price per meal. Habitacin therefore receives seven
        ' arguments. The argument text says the monthly charge is prorated to the payroll period,
        ' which is why DiasDeCalculo and DiasNormalesPorPeriodo are passed along with it. The
        ' reference wage passes through unchanged as SMGDFoUMA.
        Habitacion = Habitacin(TipoPagoNom, Respuesta, PagoMensPorHabit, SalarioDiarioInt, DiasDeCalculo, DiasNormalesPorPeriodo, SMGDFoUMA)

    End Function
    '----------------------------------------------------------------------------------------

    <ExcelFunction(Category:="TELRARA-Nominales", Description:="Calcula el Monto a pagar por concepto Despensa otorgada al Trabajador(a) en un Periodo determinado, separando el Importe del Periodo, la Parte que NO Integra al SBC y la que SI Integra", HelpTopic:="https://ayuda.calculadora-nomina.example/despensa.html")>
    Public Function Despensa(<ExcelArgument(Description:="Un Número en razón del Cálculo que se va a efectuar: 1.- Para el Periodo de Nomina Semanal, 2.- Para la Decenal, 3.- Para la Catorcenal, 4.- Para la Quincenal o 5.- Para la Mensual")> TipoPagoNom As Integer, _
                             <ExcelArgument(Description:="Un Número en razón de la respuesta deseada: 1.- El monto del pago en el Periodo, 2.- Para obtener el Importe que NO integra al SBC o 3.- Para obtener la parte ó Importe que SI integra al SBC")> Respuesta As Integer, _
                             <ExcelArgument(Description:="Ingrese el Monto del Salario Diario de base o Nominal que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para el pago de esta prestación")> SalarioDiario As Double, _
                             <ExcelArgument(Description:="Ingrese el valor que corresponde al Porcentaje que le será aplicable, sobre el Salario diario del Trabajador(a), en Formato decimal, por Ejemplo: 10% se ingresa como: 0.10")> PorcAplcAlSalDiar As Double, _
                             <ExcelArgument(Description:="Indique los días a considerar como Periodo Nominal para efectuar el cálculo del descuento deseado, en acuerdo con Tipo de pago que se ingreso en el Primer parámetro antes descrito (Semanal, Decenal, etc.)")> DiasDeCalculo As Double, _
                             <ExcelArgument(Description:="Indique los días del Periodo Nominal que tiene el Trabajador en razón del Pago NORMAL (por Ejemplo): 7 para el  Periodo Semanal, 10 Por el Decenal, 14, 15, 15.2083, 30 o 30.4")> DiasNormalesPorPeriodo As Double, _
                             <ExcelArgument(Description:="Ingrese el Monto del Salario Mínimo General del Área geográfica que le sea aplicable en función de la Fecha que se aplicara al cálculo (Es el ACTUAL en acuerdo de las Homologaciones ocurridas desde 2012)")> SalMinGenZon As Double) As Double

        ' Same ValidaUsuario call as in Alimentos, placed before Despens so its check comes before
        ' any figure is produced.
        LasUtilerias.ValidaUsuario()

        ' Despensa is computed from a percentage of the daily salary rather than a fixed amount.
        ' PorcAplcAlSalDiar must be a decimal fraction, so 10% is entered as 0.10; entering 10
        ' would mean 1000%. Nothing here rounds or range-checks the percentage.
        Despensa = Despens(TipoPagoNom, Respuesta, SalarioDiario, PorcAplcAlSalDiar, DiasDeCalculo, DiasNormalesPorPeriodo, SalMinGenZon)
    End Function

    '----------------------------------------------------------------------------------------

    <ExcelFunction(Category:="TELRARA-Nominales", Description:="Calcula el Monto a pagar por Tiempo extraordinario laborado en el RESTO DEL PAIS, (Horas extras, conforme al Art. 68 de la Ley Federal del Trabajo, PARRAFO SEGUNDO y JURISPRUDENCIA 2a./J. 90/2013 (10a) aprobada el 8 de Mayo de 2013) en un Periodo SEMANAL", HelpTopic:="https://ayuda.calculadora-nomina.example/horas-extras-resto-del-pais.html")>
    Public Function HorasExtras(<ExcelArgument(Description:="Un Número en razón de las Horas laboradas en el DÍA UNO de la Semana, sin importar el día que inicia El Periodo Semanal, por Ejemplo: De Lunes a Domingo (El Día Uno puede ser cualquier día)")> DiaUno As Integer, _
                               <ExcelArgument(Description:="Un Número en razón de las Horas laboradas en el DÍA DOS de la Semana, sin importar el día que inicia El Periodo Semanal, por Ejemplo: De Martes a Lunes (El Día Dos puede ser cualquier día)")> DiaDos As Integer, _
                               <ExcelArgument(Description:="Un Número en razón de las Horas laboradas en el DÍA TRES de la Semana, sin importar el día que inicia El Periodo Semanal, por Ejemplo: De Miercoles a Martes (El Día Tres puede ser cualquier día)")> DiaTres As Integer, _
                               <ExcelArgument(Description:="Un Número en razón de las Horas laboradas en el DÍA CUATRO de la Semana, sin importar el día que inicia El Periodo Semanal, siguiendo el Ejemplo ya descrito, SOLO se puede ingresar Horas completas")> DiaCuatro As Integer, _
                               <ExcelArgument(Description:="Un Número en razón de las Horas laboradas en el DÍA CINCO de la Semana, sin importar el día que inicia El Periodo Semanal, siguiendo el Ejemplo ya descrito, SOLO se puede ingresar Horas completas")> DiaCinco As Integer, _
                               <ExcelArgument(Description:="Un Número en razón de las Horas laboradas en el DÍA SEIS de la Semana, sin importar el día que inicia El Periodo Semanal, siguiendo el Ejemplo ya descrito, SOLO se puede ingresar Horas completas")> DiaSeis As Integer, _
                               <ExcelArgument(Description:="Un Número en razón de las Horas laboradas en el DÍA SIETE de la Semana, sin importar el día que inicia El Periodo Semanal, siguiendo el Ejemplo ya descrito, SOLO se puede ingresar Horas completas")> DiaSiete As Integer, _
                               <ExcelArgument(Description:="Elige: 0-La UMA, 1-Pago Horas Dob., 2-Las HD, 3-HD a integrar SBC, 4-Pago Horas Trip., 5-Las HT, 6-Pago Total, 7-Monto HD Integran SBC, 8-Monto HT Integran, 9-Total a integar SBC, 10-Exento ISR, 11-Grav. ISR, 12-SMGZ")> Respuesta As Integer, _
                                <ExcelArgument(Description:="Un Número en razón de las Horas por Jornada del Trabajador(a), por Ejemplo: Para la Diurna ingresa un 8, para la Nocturna un 7 y para la Mixta el 7.5, ó bien las HORAS especificas para los de Jornada Reducida")> HorasPorJornada As Double, _
                               <ExcelArgument(Description:="Ingrese el Monto del Salario Diario Nominal que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para el esta prestación")> SalarioDiario As Double, _
                               <ExcelArgument(Description:="Fecha a considerar, para buscar el Salario Minimo General de la Zona y/o de la UMA que corresponda, para que se pueda hacer el cálculo (que este basada en las Homologaciones desde 2012)")> FechaDeCalculo As Date, _
                               <ExcelArgument(Description:="Zona HISTORICA a considerar, para buscar el Salario Minimo General de la Zona y/o de la UMA que corresponda, para poder hacer al cálculo (""A, B o C"" la que se tenia antes de Homologarlas en 2012)")> ZonaDeSMG As String) As Double


        ' AnioBue, MesBue and DiaBue hold FechaDeCalculo split into its year, month and day
        ' numbers, because the wage lookups take those three integers rather than a Date.
        Dim AnioBue As Integer
        Dim MesBue As Integer
        Dim DiaBue As Integer
        ' ZonaSmg holds the zone as 1, 2 or 3. When ZonaDeSMG is any other text, including an
        ' empty string or Nothing, none of the branches below assigns it. It then keeps the
        ' Integer default of 0, and that 0 goes to the lookup unchanged.
        Dim ZonaSmg As Integer
        ' SmgDfo receives the general minimum wage and Uma the UMA value. Both are assigned on
        ' each branch of the date test below, before the final call uses them.
        Dim SmgDfo As Double
        Dim Uma As Double

        ' FechaTope splits the overtime calculation into two regimes. Up to and including this
        ' date, the minimum wage also stands in for the UMA. After it, the UMA is looked up on its
        ' own.
        Const FechaTope As Date = #1/31/2015# 'Modificacion 2158 20200602

        AnioBue = Year(FechaDeCalculo)
        MesBue = Month(FechaDeCalculo)
        ' Day is written with its full namespace so the call resolves to the Visual Basic
        ' runtime's DateAndTime.Day and not to any other member named Day that is in scope.
        DiaBue = Microsoft.VisualBasic.DateAndTime.Day(FechaDeCalculo)

        ' Only the single letters A, B or C, in either case, are recognised; text such as " A"
        ' with a space or "AB" matches no branch. For example, "b" takes the second branch and
        ' gives ZonaSmg = 2.
        If ZonaDeSMG = "A" Or ZonaDeSMG = "a" Then
            ZonaSmg = 1
        ElseIf ZonaDeSMG = "B" Or ZonaDeSMG = "b" Then
            ZonaSmg = 2
        ElseIf ZonaDeSMG = "C" Or ZonaDeSMG = "c" Then
            ZonaSmg = 3
        End If

        ' The comparison is strict, so a FechaDeCalculo exactly equal to FechaTope takes the Else
        ' branch. A value on the FechaTope day that also carries a time of day is later than
        ' FechaTope, so it takes this first branch.
        If FechaDeCalculo > FechaTope Then
            ' The minimum-wage lookup is written identically in both branches; the only difference
            ' between the branches is where Uma comes from. The day, month, year and zone all come
            ' from the values prepared above.
            SmgDfo = SalarioMinimoMexico(AnioBue, MesBue, DiaBue, ZonaSmg, 1)

            ' The UMA lookup uses the same year, month and day as the wage lookup but takes no
            ' zone, because it is called without ZonaSmg.
            Uma = UnidadMedidaActualizacion(AnioBue, MesBue, DiaBue, 1)
        Else
            SmgDfo = SalarioMinimoMexico(AnioBue, MesBue, DiaBue, ZonaSmg, 1)

            ' For dates up to the cutoff, Uma is set equal to SmgDfo. HorasExtrs therefore
            ' receives the same number in both reference slots, and anything it measures against
            ' the UMA is measured against the minimum wage instead.
            Uma = SmgDfo
        End If

        ' HorasExtrs receives the seven daily hour counts, then Respuesta (0 to 12 per the
        ' argument text, where 0 returns the UMA and 12 the zone minimum wage), then the hours per
        ' shift, the daily salary and the two reference values. The same routine also serves
        ' HorasExtrasFrontera, so a change to its signature affects both functions.
        HorasExtras = HorasExtrs(DiaUno, DiaDos, DiaTres, DiaCuatro, DiaCinco, DiaSeis, DiaSiete, Respuesta, HorasPorJornada, SalarioDiario, SmgDfo, Uma)

    End Function

    '----------------------------------------------------------------------------------------

    <ExcelFunction(Category:="TELRARA-Nominales", Description:="Calcula el Monto a pagar por Tiempo extraordinario laborado en la FRONTERA NORTE, (Horas extras, conforme al Art. 68 de la Ley Federal del Trabajo, PARRAFO SEGUNDO y JURISPRUDENCIA 2a./J. 90/2013 (10a) aprobada el 8 de Mayo de 2013) en un Periodo SEMANAL", HelpTopic:="https://ayuda.calculadora-nomina.example/horas-extras-frontera-norte.html")>
    Public Function HorasExtrasFrontera(<ExcelArgument(Description:="Un Número en razón de las Horas laboradas en el DÍA UNO de la Semana, sin importar el día que inicia El Periodo Semanal, por Ejemplo: De Lunes a Domingo (El Día Uno puede ser cualquier día)")> DiaUno As Integer, _
                                        <ExcelArgument(Description:="Un Número en razón de las Horas laboradas en el DÍA DOS de la Semana, sin importar el día que inicia El Periodo Semanal, por Ejemplo: De Martes a Lunes (El Día Dos puede ser cualquier día)")> DiaDos As Integer, _
                               <ExcelArgument(Description:="Un Número en razón de las Horas laboradas en el DÍA TRES de la Semana, sin importar el día que inicia El Periodo Semanal, por Ejemplo: De Miercoles a Martes (El Día Tres puede ser cualquier día)")> DiaTres As Integer, _
                               <ExcelArgument(Description:="Un Número en razón de las Horas laboradas en el DÍA CUATRO de la Semana, sin importar el día que inicia El Periodo Semanal, siguiendo el Ejemplo ya descrito, SOLO se puede ingresar Horas completas")> DiaCuatro As Integer, _
                               <ExcelArgument(Description:="Un Número en razón de las Horas laboradas en el DÍA CINCO de la Semana, sin importar el día que inicia El Periodo Semanal, siguiendo el Ejemplo ya descrito, SOLO se puede ingresar Horas completas")> DiaCinco As Integer, _
                               <ExcelArgument(Description:="Un Número en razón de las Horas laboradas en el DÍA SEIS de la Semana, sin importar el día que inicia El Periodo Semanal, siguiendo el Ejemplo ya descrito, SOLO se puede ingresar Horas completas")> DiaSeis As Integer, _
                               <ExcelArgument(Description:="Un Número en razón de las Horas laboradas en el DÍA SIETE de la Semana, sin importar el día que inicia El Periodo Semanal, siguiendo el Ejemplo ya descrito, SOLO se puede ingresar Horas completas")> DiaSiete As Integer, _
     <ExcelArgument(Description:="Elige: 0-La UMA, 1-Pago Horas Dob., 2-Las HD, 3-HD a integrar SBC, 4-Pago Horas Trip., 5-Las HT, 6-Pago Total, 7-Monto HD Integran SBC, 8-Monto HT Integran, 9-Total a integar SBC, 10-Exento ISR, 11-Grav. ISR, 12-SMGZ")> Respuesta As Integer, _
        <ExcelArgument(Description:="Un Número en razón de las Horas por Jornada del Trabajador(a), por Ejemplo: Para la Diurna ingresa un 8, para la Nocturna un 7 y para la Mixta el 7.5, ó bien las HORAS especificas para los de Jornada Reducida")> HorasPorJornada As Double, _
                               <ExcelArgument(Description:="Ingrese el Monto del Salario Diario Nominal que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para el esta prestación")> SalarioDiario As Double, _
                               <ExcelArgument(Description:="Fecha a considerar, para buscar el Salario Minimo General de la Zona y/o de la UMA, que le corresponda a la Frontera NORTE, para poder hacer el cálculo (basada en Homologaciones desde 2012)")> FechaDeCalculo As Date, _
                               <ExcelArgument(Description:="Zona HISTORICA a considerar, para buscar el Salario Minimo General de la Zona y/o de la UMA que corresponda, para poder hacer al cálculo (""A, B o C"" la que se tenia antes de Homologarlas en 2012)")> ZonaDeSMG As String) As Double

        Dim AnioBue As Integer
        Dim MesBue As Integer
        Dim DiaBue As Integer
        Dim ZonaSmg As Integer
        ' SmgFro takes the place SmgDfo has in HorasExtras, holding the border-region minimum wage
        ' returned by SalarioMinimoFrontera. The other locals play the same roles as in
        ' HorasExtras.
        Dim SmgFro As Double
        Dim Uma As Double

        ' Same cutoff as in HorasExtras. The two constants are declared separately, so changing
        ' the date in one function does not change it in the other.
        Const FechaTope As Date = #1/31/2015# 'Modificacion 2158 20200602

        ' The date is split into the same year, month and day integers that SalarioMinimoFrontera
        ' and UnidadMedidaActualizacion take.
        AnioBue = Year(FechaDeCalculo)
        MesBue = Month(FechaDeCalculo)
        DiaBue = Microsoft.VisualBasic.DateAndTime.Day(FechaDeCalculo)

        ' This zone mapping repeats the one in HorasExtras letter for letter, including leaving
        ' ZonaSmg at 0 for unrecognised text. Keep the two in step so that both overtime functions
        ' read the same zones the same way.
        If ZonaDeSMG = "A" Or ZonaDeSMG = "a" Then
            ZonaSmg = 1
        ElseIf ZonaDeSMG = "B" Or ZonaDeSMG = "b" Then
            ZonaSmg = 2
        ElseIf ZonaDeSMG = "C" Or ZonaDeSMG = "c" Then
            ZonaSmg = 3
        End If

        ' The same strict greater-than test applies, so the behaviour on the cutoff date matches
        ' HorasExtras.
        If FechaDeCalculo > FechaTope Then
            ' Both branches query the border table with identical arguments; only the handling of
            ' Uma below differs.
            SmgFro = SalarioMinimoFrontera(AnioBue, MesBue, DiaBue, ZonaSmg, 1)

            ' The UMA lookup is the same one HorasExtras uses; no border-specific UMA is
            ' consulted.
            Uma = UnidadMedidaActualizacion(AnioBue, MesBue, DiaBue, 1)
        Else
            SmgFro = SalarioMinimoFrontera(AnioBue, MesBue, DiaBue, ZonaSmg, 1)

            ' Up to the cutoff, the border minimum wage, not the general one, stands in for the
            ' UMA. The same hours and salary can therefore give different results from
            ' HorasExtras.
            Uma = SmgFro
        End If

        ' SmgFro is passed in the slot where HorasExtras passes SmgDfo, which is how one routine
        ' produces both the general and the border overtime results.
        HorasExtrasFrontera = HorasExtrs(DiaUno, DiaDos, DiaTres, DiaCuatro, DiaCinco, DiaSeis, DiaSiete, Respuesta, HorasPorJornada, SalarioDiario, SmgFro, Uma)

    End Function


    '----------------------------------------------------------------------------------------

    <ExcelFunction(Category:="TELRARA-Nominales", Description:="Calcula el Monto a pagar por concepto de Vacaciones disfrutadas y la Prima Vacacional, separando el Pago, La Prima, la Parte exenta y la parte gravada al ISR", HelpTopic:="https://ayuda.calculadora-nomina.example/prima-vacacional.html")>
    Public Function PrimaVacacional(<ExcelArgument(Description:="Un Número en razón de los Días de Vacaciones que corresponden al Ejercicio, en acuerdo a la antigüedad del Trabajador(a) y sin importar si ya las disfruto, parcial o totalmente")> DiasDeVacDelEjerc As Integer, _
                              <ExcelArgument(Description:="Un Número en razón de los Días de Vacaciones QUE VA A DISFRUTAR el Trabajador(a), que corresponden al Ejercicio vigente y de los que se pagara la Prima Vacacional")> DiasDeVacDisf As Integer, _
                              <ExcelArgument(Description:="Un Número en razón de la respuesta esperada: 1.- Para obtener el monto del pago por Vacaciones, 2.- Para el Importe de la Prima Vacacional, 3.- La parte exenta al ISR y 4.- La parte gravable al ISR")> Respuesta As Integer, _
                              <ExcelArgument(Description:="Ingrese el Monto del Salario Diario Base o Nominal que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para el esta prestación")> SalarioDiario As Double, _
                              <ExcelArgument(Description:="El valor Porcentual OPCIONAL (SI es mayor al de la Ley) de Prima Vacacional que le será aplicado al Importe a pagar por Vacaciones a disfrutar, en Formato decimal, Ejemplo: 10% se ingresa como: 0.10")> PorcPrimaVacacOpcion As Double, _
                              <ExcelArgument(Description:="El Salario Mínimo General del Área geográfica o Unidad de Medida y Actualización aplicable, en función de la Fecha que se hace al cálculo (el ACTUAL basado en las Homologaciones desde 2012)")> SalMinGenZon As Double) As Double

        ' Here the caller supplies SalMinGenZon directly, rather than having it looked up from a
        ' date as the overtime functions do. A cell that uses this function must hold the
        ' reference wage that fits its own calculation date. Per the argument text, Respuesta 1
        ' gives the vacation pay, 2 the premium, 3 the ISR-exempt part and 4 the taxable part.
        PrimaVacacional = PrimaVacacion(DiasDeVacDelEjerc, DiasDeVacDisf, Respuesta, SalarioDiario, PorcPrimaVacacOpcion, SalMinGenZon)
    End Function

    '----------------------------------------------------------------------------------------

    <ExcelFunction(Category:="TELRARA-Nominales", Description:="Calcula el Monto a pagar por concepto de Prima Dominical, separando el Pago, la Parte exenta y la parte gravada al ISR", HelpTopic:="https://ayuda.calculadora-nomina.example/prima-dominical.html")>
    Public Function PrimaDominical(<ExcelArgument(Description:="Un Número en razón de los Días de Prima Dominical que corresponden a los Domingos laborados en el Periodo de pago a calcular")> DiasDePrimDom As Integer, _
                       <ExcelArgument(Description:="Un Número en razón de la respuesta deseada para el Cálculo: 1.- Para obtener el monto de la Prima pagada, 2.- Para la parte exenta al ISR y 3.- Para la parte gravable al ISR")> Respuesta As Integer, _
                       <ExcelArgument(Description:="Ingrese el Monto del Salario Diario Base o Nominal que le corresponda al Trabajador(a), en el que se basara el calculo que se aplicara para el esta prestación")> SalarioDiario As Double, _
                       <ExcelArgument(Description:="El valor Porcentual OPCIONAL (SI es mayor al de la Ley) de la Prima o prestación que le será aplicado al Importe a pagar por Prima Dominical a recibir, en Formato decimal, Ejemplo: 10% se ingresa como: 0.10")> PorcPrimDomOpcion As Double, _
                       <ExcelArgument(Description:="El Salario Mínimo General del Área geográfica o Unidad de Medida y Actualización aplicable, en función de la Fecha que se hace al cálculo (el ACTUAL basado en las Homologaciones desde 2012)")> SalMinGenZon As Double) As Double

        ' As in Alimentos, ValidaUsuario runs first, so its check happens before any Sunday
        ' premium is computed.
        LasUtilerias.ValidaUsuario()

        ' PorcPrimDomOpcion is entered as a decimal fraction, so 25% is entered as 0.25. The
        ' argument text calls it optional, for use when it is higher than the legal rate; it is
        ' still a required parameter and is passed on as given. Per the argument text, Respuesta 1
        ' gives the premium, 2 the exempt part and 3 the taxable part.
        PrimaDominical = PrimaDominic(DiasDePrimDom, Respuesta, SalarioDiario, PorcPrimDomOpcion, SalMinGenZon)

    End Function

    '----------------------------------------------------------------------------------------

    <ExcelFunction(Category:="TELRARA-Nominales", Description:="Calcula el Factor para Días LABORADOS y/o AUSENCIAS que, se integran a la parte proporcional de los Días de DESCANSO, correspondientes al Periodo de Pago Nominal SEMANAL", HelpTopic:="https://ayuda.calculadora-nomina.example/factor-por-dias-laborados-semanal.html")>
    Public Function FactorPorDiasLaboradosSemanal(<ExcelArgument(Description:="Un Número en razón de los Días LABORADOS REALES, que corresponden a las veces en que FÍSICAMENTE fueron laborados en el Periodo de pago SEMANAL")> DiasLaborados As Integer, _
                              <ExcelArgument(Description:="Un Número en razón del FACTOR que corresponde a la PROPORCION de los días de Cálculo deseada: 1.- Si solo tiene UN DÍA de Descanso (48 Horas Semanales) o 2.- Si tiene DOS DÍAS de Descanso (40 Horas Semanales)")> DiasDeDescanso As Integer, _
                              <ExcelArgument(Description:="Un Número en razón de la respuesta deseada para el Cálculo: 1.- Para el Factor por Días LABORADOS, 2.- Para el Factor por Días NO LABORADOS (Ausencias)")> Respuesta As Integer) As Double

        ' For the weekly factor, DiasDeDescanso is a count of rest days: 1 for a 48-hour week or 2
        ' for a 40-hour week. Respuesta 1 returns the factor for days worked and 2 the factor for
        ' absences.
        FactorPorDiasLaboradosSemanal = FactorDiasLabSem(DiasLaborados, DiasDeDescanso, Respuesta)
    End Function

    '----------------------------------------------------------------------------------------

    <ExcelFunction(Category:="TELRARA-Nominales", Description:="Calcula el Factor para Días LABORADOS y/o AUSENCIAS que, se integran a la parte proporcional de los Días de DESCANSO, correspondientes al Periodo de Pago Nominal DECENAL (Nota.- Los días de DESCANSO son proporcionales en MODO MENSUAL; tres Periodos, de DIEZ días)", HelpTopic:="https://ayuda.calculadora-nomina.example/factor-por-dias-laborados-decenal.html")>
    Public Function FactorPorDiasLaboradosDecenal(<ExcelArgument(Description:="Un Número en razón de los Días LABORADOS REALES, que corresponden a las veces en que FÍSICAMENTE fueron laborados en el Periodo de pago DECENAL")> DiasLaborados As Integer, _
                             <ExcelArgument(Description:="Un Número en razón del FACTOR que corresponde a la PROPORCIÓN de los días de Cálculo deseada: 4.- Si solo tiene UN DÍA de Descanso Semanal (48 Horas Semanales) u 8.- Si tiene DOS DÍAS de Descanso (40 Horas Semanales)")> DiasDeDescansoMes As Integer, _
                             <ExcelArgument(Description:="Un Número en razón de la respuesta deseada para el Cálculo: 1.- Para el Factor por Días LABORADOS, 2.- Para el Factor por Días NO LABORADOS (Ausencias)")> Respuesta As Integer) As Double

        ' The ten-day variant takes the rest days for a whole month (4 or 8) rather than per
        ' period, because, per its description, rest days are prorated across three ten-day
        ' periods. Passing the weekly value 1 or 2 here would be read as a monthly count.
        FactorPorDiasLaboradosDecenal = FactorDiasLabDec(DiasLaborados, DiasDeDescansoMes, Respuesta)
    End Function

    '----------------------------------------------------------------------------------------

    <ExcelFunction(Category:="TELRARA-Nominales", Description:="Calcula el Factor para Días LABORADOS y/o AUSENCIAS que, se integran a la parte proporcional de los Días de DESCANSO, correspondientes al Periodo de Pago Nominal CATORCENAL", HelpTopic:="https://ayuda.calculadora-nomina.example/factor-por-dias-laborados-catorcenal.html")>
    Public Function FactorPorDiasLaboradosCatorcenal(<ExcelArgument(Description:="Un Número en razón de los Días LABORADOS REALES, que corresponden a las veces en que FÍSICAMENTE fueron laborados en el Periodo de pago CATORCENAL")> DiasLaborados As Integer, _
                             <ExcelArgument(Description:="Un Número en razón del FACTOR que corresponde a la PROPORCION de los días de Cálculo deseada: 2.- Si solo tiene DOS DÍAS de Descanso (48 Horas Semanales) o 4.- Si tiene CUATRO DÍAS de Descanso (40 Horas Semanales) dentro del Periodo CATORCENAL")> DiasDeDescanso As Integer, _
                             <ExcelArgument(Description:="Un Número en razón de la respuesta deseada para el Cálculo: 1.- Para el Factor por Días LABORADOS, 2.- Para el Factor por Días NO LABORADOS (Ausencias)")> Respuesta As Integer) As Double

        ' For the fourteen-day period, the rest-day count covers two weeks, so the expected values
        ' are 2 and 4: double the weekly variant's 1 and 2.
        FactorPorDiasLaboradosCatorcenal = FactorDiasLabCat(DiasLaborados, DiasDeDescanso, Respuesta)
    End Function

    '----------------------------------------------------------------------------------------

    <ExcelFunction(Category:="TELRARA-Nominales", Description:="Calcula el Factor para Días LABORADOS y/o AUSENCIAS que, se integran a la parte proporcional de los Días de DESCANSO, correspondientes al Periodo de Pago Nominal QUINCENAL", HelpTopic:="https://ayuda.calculadora-nomina.example/factor-por-dias-laborados-quincenal.html")>
    Public Function FactorPorDiasLaboradosQuincenal(<ExcelArgument(Description:="Un Número en razón de los Días DEL PERIODO; que corresponde al pago NOMINAL QUINCENAL: 1.- Para 15 Días o 2.- Para 15.2083 Días")> DiasDelPeriodo As Integer, _
                             <ExcelArgument(Description:="Un Número en razón de los Días LABORADOS REALES, que corresponden a las veces en que FÍSICAMENTE fueron laborados en el Periodo de pago QUINCENAL")> DiasLaborados As Integer, _
                             <ExcelArgument(Description:="Un Número en razón del FACTOR que corresponde a la PROPORCION de los días de Cálculo deseada: 2.- Si solo tiene DOS DÍAS de Descanso (48 Horas Semanales) o 4.- Si tiene CUATRO DÍAS de Descanso (40 Horas Semanales) dentro del Periodo QUINCENAL")> DiasDeDescanso As Integer, _
                             <ExcelArgument(Description:="Un Número en razón de la respuesta deseada para el Cálculo: 1.- Para el Factor por Días LABORADOS, 2.- Para el Factor por Días NO LABORADOS (Ausencias)")> Respuesta As Integer) As Double

        ' The fortnightly variant has an extra leading parameter. DiasDelPeriodo is a code, not a
        ' day count: 1 selects 15 days and 2 selects 15.2083 days. It is an Integer for that
        ' reason. Passing 15 directly would fall outside the two codes the argument text
        ' describes.
        FactorPorDiasLaboradosQuincenal = FactorDiasLabQuin(DiasDelPeriodo, DiasLaborados, DiasDeDescanso, Respuesta)
    End Function

    '----------------------------------------------------------------------------------------

End Module
