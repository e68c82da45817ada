' Binds native entry points in four DLLs under c:\AS-FisCalc as Private Declare functions, so the
' rest of this module can reach payroll and tax computations that run outside .NET. Every
' parameter is a ByVal Integer or ByVal Double, and each function returns one number. Data
' therefore flows one way: plain numbers are marshalled in, and the return value is the native
' code's whole answer, with nothing written back through arguments. Dates cross the boundary as
' separate Integer components, never as Date values. A DLL is loaded only when one of its
' functions is first called, so a missing file or export surfaces at that call, not at startup.
Partial Public Module InterfasesCpp
#Region "Direcciones de las DLLs a usar"
    ''' <summary>
    ''' The library path is absolute, so the DLL must exist at exactly this location on the machine
    ''' running the program. The runtime raises DllNotFoundException at the first call if the file
    ''' is absent, and BadImageFormatException if its bitness differs from the process. The entry
    ''' point is looked up by the declared name, so renaming this function without adding an Alias
    ''' breaks the binding with EntryPointNotFoundException.
    ''' </summary>
    Private Declare Function SalarioMinimoFrontera Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal Dia As Integer, ByVal ZonaHistSalarioMinimo As Integer,
           ByVal Respuesta As Integer) As Double

    ''' <summary>
    ''' Shares its exact parameter list with the declarations on either side: five Integers in the
    ''' order year, month, day, zone and Respuesta. Nothing on the managed side checks ranges, so a
    ''' month of 13 or a day of 0 reaches the native code unchanged, and whatever comes back is an
    ''' ordinary Double.
    ''' </summary>
    Private Declare Function SalarioMinimoGeneral Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal Dia As Integer, ByVal ZonaDeSalarioMinimo As Integer,
           ByVal Respuesta As Integer) As Double
    ''' <summary>
    ''' All three of these lookups return a bare Double, so there is no separate channel for the
    ''' native side to report an unknown zone or date; the caller only ever receives a number.
    ''' </summary>
    Private Declare Function SalarioMinimoMexico Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal Dia As Integer, ByVal ZonaHistSalarioMinimo As Integer,
           ByVal Respuesta As Integer) As Double
    ''' <summary>
    ''' Binds the second library path. Its arguments are two year/month/day triples, then Respuesta,
    ''' then the amount. Both triples are plain Integers and names are not marshalled, so swapping
    ''' the triples at a call site compiles and silently exchanges the two dates.
    ''' </summary>
    Private Declare Function ActualizaContrib Lib "c:\AS-FisCalc\ElInpcTELRARA.dll" _
            (ByVal EjercEnQueSeDevPag As Integer, ByVal MesEnQueSeDevPag As Integer,
            ByVal DiaEnQueSeDevPag As Integer, ByVal EjercEnQueSePaga As Integer,
            ByVal MesEnQueSePaga As Integer, ByVal DiaEnQueSePaga As Integer, ByVal Respuesta As Integer,
            ByVal Contribucion As Double) As Double
    ''' <summary>
    ''' BuscaINPC and BuscaElINPC have identical signatures and differ only in the exported name
    ''' they bind to. Since the declared name is the native symbol, the two reach distinct entry
    ''' points even though either accepts the same arguments.
    ''' </summary>
    Private Declare Function BuscaINPC Lib "c:\AS-FisCalc\ElInpcTELRARA.dll" _
            (ByVal Ejercicio As Integer, ByVal Mes As Integer) As Double
    ''' <summary>
    ''' Takes only year and month, with no day, so a caller holding a full date passes its Year and
    ''' Month and drops the Day.
    ''' </summary>
    Private Declare Function BuscaElINPC Lib "c:\AS-FisCalc\ElInpcTELRARA.dll" _
            (ByVal Ejercicio As Integer, ByVal Mes As Integer) As Double
    ''' <summary>
    ''' Binds the third library path. The date arguments here run day, month, year, the reverse of
    ''' the year-first order used by the IsrCompTELRARA.dll declarations, so a caller splitting a
    ''' Date must pass Day first.
    ''' </summary>
    Private Declare Function AntigyDiasVacFechAct Lib "c:\AS-FisCalc\SBCstdarTELRARA.dll" _
            (ByVal DiaIngreso As Integer, ByVal MesIngreso As Integer, ByVal AnioIngreso As Integer, ByVal Respuesta As Integer) As Double
    ''' <summary>
    ''' One of only two declarations in this module that return Integer rather than Double, so its
    ''' result needs no rounding before use as an Integer.
    ''' </summary>
    Private Declare Function SonLosDiasDelEjercicio Lib "c:\AS-FisCalc\SBCstdarTELRARA.dll" _
            (ByVal edAnio As Integer) As Integer

    ''' <summary>
    ''' Adds a second day-month-year triple for the calculation date after the first, again day
    ''' first: seven Integers in all. Passing the calculation date in the first triple would feed
    ''' the native side the dates reversed, with no error raised.
    ''' </summary>
    Private Declare Function AntigyDiasVacFechCalc Lib "c:\AS-FisCalc\SBCstdarTELRARA.dll" _
            (ByVal DiaIngreso As Integer, ByVal MesIngreso As Integer, ByVal AnioIngreso As Integer,
            ByVal DiaDeCalc As Integer, ByVal MesDeCalc As Integer, ByVal AnioDeCalc As Integer,
            ByVal Respuesta As Integer) As Double
    ''' <summary>
    ''' Mixes six Integers and two Doubles. The native function reads its arguments by position,
    ''' with four bytes for each Integer and eight for each Double, so the Integers must stay first
    ''' and in exactly this order.
    ''' </summary>
    Private Declare Function IsrExtraordinarioRLISR Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
            (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal Dia As Integer,
             ByVal Resultado As Integer, ByVal AreaGeog As Integer, ByVal TipoDePago As Integer,
             ByVal MontoDeLaPrestacion As Double, ByVal SalarioDiario As Double) As Double

    ''' <summary>
    ''' DiasAguinOpcional and DiasVacacOpcional are Integer while PrimVacacOpcional and
    ''' PrimDominical are Double. A caller holding all four values as Doubles must convert the two
    ''' day counts before the call.
    ''' </summary>
    Private Declare Function ElFactorDeIntFechAct Lib "c:\AS-FisCalc\SBCstdarTELRARA.dll" _
            (ByVal DiaIngreso As Integer, ByVal MesIngreso As Integer, ByVal AnioIngreso As Integer,
            ByVal Respuesta As Integer, ByVal DiasAguinOpcional As Integer,
            ByVal DiasVacacOpcional As Integer, ByVal PrimVacacOpcional As Double,
            ByVal PrimDominical As Double) As Double
    ''' <summary>
    ''' Matches ElFactorDeIntFechAct, with a day-first calculation-date triple inserted right after
    ''' the start-date triple and before Respuesta. The optional tail keeps the same four types in
    ''' the same order.
    ''' </summary>
    Private Declare Function ElFactorDeIntFechCalc Lib "c:\AS-FisCalc\SBCstdarTELRARA.dll" _
            (ByVal DiaIngreso As Integer, ByVal MesIngreso As Integer, ByVal AnioIngreso As Integer,
            ByVal DiaDeCalc As Integer, ByVal MesDeCalc As Integer, ByVal AnioDeCalc As Integer,
            ByVal Respuesta As Integer, ByVal DiasAguinOpcional As Integer,
            ByVal DiasVacacOpcional As Integer, ByVal PrimVacacOpcional As Double,
            ByVal PrimDominical As Double) As Double
    ''' <summary>
    ''' FactorDeInt is a Double, as is the return of both factor functions above, so their result
    ''' can be passed here directly with no conversion.
    ''' </summary>
    Private Declare Function ElSBC Lib "c:\AS-FisCalc\SBCstdarTELRARA.dll" _
            (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal Dia As Integer,
            ByVal Respuesta As Integer, ByVal SalarioDiario As Double,
            ByVal FactorDeInt As Double, ByVal SalMinGenArea As Double,
            ByVal OtrosIngresDiarios As Double, ByVal SalarioVariabPorDia As Double) As Double
    ''' <summary>
    ''' Inserts DiasLaborables and DiasDeDescanso as Doubles after Respuesta, ahead of the same five
    ''' Doubles that ElSBC takes. A call site switching between the two must add those arguments in
    ''' that exact position, not at the end.
    ''' </summary>
    Private Declare Function ElSBCSemRed Lib "c:\AS-FisCalc\SBCstdarTELRARA.dll" _
            (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal Dia As Integer,
            ByVal Respuesta As Integer, ByVal DiasLaborables As Double,
            ByVal DiasDeDescanso As Double, ByVal SalarioDiario As Double,
            ByVal FactorDeInt As Double, ByVal SalMinGenArea As Double,
            ByVal OtrosIngresDiarios As Double, ByVal SalarioVariabPorDia As Double) As Double
    ''' <summary>
    ''' Carries six Integers followed by nine Doubles, so the argument data totals 6×4 + 9×8 = 96
    ''' bytes. The native function must expect that same sequence; changing any Integer here to
    ''' Long, or reordering the Doubles, shifts every later argument it reads.
    ''' </summary>
    Private Declare Function ElSBCJornRed Lib "c:\AS-FisCalc\SBCstdarTELRARA.dll" _
            (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal Dia As Integer,
            ByVal Respuesta As Integer, ByVal TipoDePagoNom As Integer, ByVal TipoDeJornLab As Integer, ByVal DiasDelPeriodoNom As Double, ByVal DiasDeDescansoPer As Double, ByVal DiasQueLabora As Double,
            ByVal HorasQueLabora As Double, ByVal SalarioDiario As Double,
            ByVal FactorDeInt As Double, ByVal SalMinGenArea As Double,
            ByVal OtrosIngresDiarios As Double, ByVal SalarioVariabPorDia As Double) As Double
    ''' <summary>
    ''' Has no Respuesta argument: the date triple and three Doubles are its whole input, six
    ''' arguments against the nine that ElSBC takes.
    ''' </summary>
    Private Declare Function ElSDI Lib "c:\AS-FisCalc\SBCstdarTELRARA.dll" _
           (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal Dia As Integer,
           ByVal SalarioDiario As Double, ByVal FactorDeInt As Double, ByVal SalMinGenArea As Double) As Double
    ''' <summary>
    ''' DiasDelPeriodo is a Double, so a fractional period such as 7.5 days reaches the native code
    ''' exactly.
    ''' </summary>
    Private Declare Function CuotaFijaEnfyMat Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
            (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal Dia As Integer, _
             ByVal DiasDelPeriodo As Double) As Double

    '----  IMSS PATRONAL
    Private Declare Function CuotaExedEnfyMatPat Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
            (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal Dia As Integer, _
             ByVal SalBasCotiz As Double, ByVal DiasDelPeriodo As Double) As Double

    ''' <summary>
    ''' Takes no date, only the base and the period length. Unlike CuotaExedEnfyMatPat above, which
    ''' receives a date triple, this call cannot be pointed at a particular year from the managed
    ''' side.
    ''' </summary>
    Private Declare Function CuotaDeEnfyMatPresDinPat Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal SalBasCotiz As Double, ByVal DiasDelPeriodo As Double) As Double

    Private Declare Function CuotaDEnfyMatGastMedPensPat Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal SalBasCotiz As Double, ByVal DiasDelPeriodo As Double) As Double

    ''' <summary>
    ''' The premium comes first and the base second. All three arguments are Double, so swapping any
    ''' two compiles and runs without error while computing on exchanged inputs.
    ''' </summary>
    Private Declare Function CuotaDeRiesgoDTrabajo Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal PrimaDeRiesgoDeTrab As Double,
            ByVal SalBasCotiz As Double, ByVal DiasDelPeriodo As Double) As Double

    Private Declare Function CuotaDInvyVidaPat Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal SalBasCotiz As Double, ByVal DiasDelPeriodo As Double) As Double

    Private Declare Function CuotaDGuarderia Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal SalBasCotiz As Double, ByVal DiasDelPeriodo As Double) As Double

    ''' <summary>
    ''' This declaration and its neighbours that take only SalBasCotiz and DiasDelPeriodo share one
    ''' signature, two Doubles returning a Double. One delegate type can therefore hold any of them.
    ''' </summary>
    Private Declare Function CuotaDRetiro Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal SalBasCotiz As Double, ByVal DiasDelPeriodo As Double) As Double

    ''' <summary>
    ''' Receives year and month but no day, so two dates in the same month give it identical date
    ''' inputs.
    ''' </summary>
    Private Declare Function CuotaDCesyVejPat Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal Ejerc As Integer, ByVal Mes As Integer,
            ByVal SalBasCotiz As Double, ByVal DiasDelPeriodo As Double,
            ByVal SMGZ As Double) As Double

    ''' <summary>
    ''' Leads with the same year, month and SalBasCotiz as CuotaDCesyVejPat and ends with the same
    ''' SMGZ, but drops DiasDelPeriodo: four arguments instead of five.
    ''' </summary>
    Private Declare Function BuscaCuotaCEAV Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal SalBasCotiz As Double,
            ByVal SMGZ As Double) As Double

    ''' <summary>
    ''' CualCuota is an Integer passed through unchanged. The managed side keeps no list of accepted
    ''' values, so any number a caller supplies reaches the native function as is.
    ''' </summary>
    Private Declare Function BuscaOtrasCuotasImssInfon Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal CualCuota As Integer) As Double

    Private Declare Function CuotaDAportInfon Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal SalBasCotiz As Double, ByVal DiasDelPeriodo As Double) As Double

    '------  IMSS EMPLEADO
    Private Declare Function CuotaExedEnfyMatEmp Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
            (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal Dia As Integer, _
             ByVal SalBasCotiz As Double, ByVal DiasDelPeriodo As Double) As Double

    ''' <summary>
    ''' The declarations under the EMPLEADO marker mostly pair with those under PATRONAL and share
    ''' their two-Double signature. Calling the wrong member of a pair is therefore not caught by
    ''' the compiler.
    ''' </summary>
    Private Declare Function CuotaDEnfyMatPrestDinEmp Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal SalBasCotiz As Double, ByVal DiasDelPeriodo As Double) As Double

    Private Declare Function CuotaDEnfyMatGastMedPensEmp Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal SalBasCotiz As Double, ByVal DiasDelPeriodo As Double) As Double

    Private Declare Function CuotaDInvyVidaEmp Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal SalBasCotiz As Double, ByVal DiasDelPeriodo As Double) As Double

    ''' <summary>
    ''' CuotaDCesyVejEmp takes only SalBasCotiz and DiasDelPeriodo, while CuotaDCesyVejPat also
    ''' takes year, month and SMGZ. A call cannot move between the two without reshaping its
    ''' arguments.
    ''' </summary>
    Private Declare Function CuotaDCesyVejEmp Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal SalBasCotiz As Double, ByVal DiasDelPeriodo As Double) As Double

    ''' <summary>
    ''' DiasDelPeriodo is an Integer here, while the cuota declarations above take it as a Double. A
    ''' period held as 30.5 must be converted first; under Option Strict Off the implicit conversion
    ''' uses banker's rounding and sends 30.
    ''' </summary>
    Private Declare Function CalculaCuotaMod40 Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal Dia As Integer,
            ByVal RespuestaEsp As Integer, ByVal DiasDelPeriodo As Integer,
            ByVal SalBasCotiz As Double, ByVal SMGZ As Double) As Double

#End Region

    ''' <summary>
    ''' Bound the same way as the declarations inside the region. Its shape matches
    ''' ActualizaContrib: two year/month/day triples, Respuesta, then the amount. The two are
    ''' interchangeable at the type level and differ only in the entry point reached.
    ''' </summary>
    Private Declare Function ActualizaMod40 Lib "c:\AS-FisCalc\ElInpcTELRARA.dll" _
           (ByVal EjercEnQueSeDevPag As Integer, ByVal MesEnQueSeDevPag As Integer,
            ByVal DiaEnQueSeDevPag As Integer, ByVal EjercEnQueSePaga As Integer,
            ByVal MesEnQueSePaga As Integer, ByVal DiaEnQueSePaga As Integer,
           ByVal Respuesta As Integer,
            ByVal ImportePorPagar As Double) As Double


    ''' <summary>
    ''' The origin triple comes before the destination triple. A destination earlier than the origin
    ''' is not rejected here, so whatever such a call yields depends entirely on the native side.
    ''' </summary>
    Private Declare Function ActualizaValor Lib "c:\AS-FisCalc\ElInpcTELRARA.dll" _
          (ByVal EjercDeOrigen As Integer, ByVal MesDeOrigen As Integer,
           ByVal DiaDeOrigen As Integer, ByVal EjercDeDestino As Integer,
           ByVal MesDeDestino As Integer,
           ByVal DiaDeDestino As Integer, ByVal Respuesta As Integer,
           ByVal ImporteDeOrigen As Double) As Double
    ''' <summary>
    ''' Takes DiasDelPeriodo before SalBasCotiz, the reverse of two-Double functions such as
    ''' CuotaDInvyVidaPat. Moving values between the two kinds of call requires swapping them.
    ''' </summary>
    Private Declare Function CuotaImssInfonPat Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
          (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal Dia As Integer,
                  ByVal DiasDelPeriodo As Double, ByVal SalBasCotiz As Double,
                  ByVal PrimaDeRiesgoDeTrab As Double,
                               ByVal SMGZ As Double) As Double

    ''' <summary>
    ''' Same seven arguments in the same order as CuotaImssInfonPat; only the entry point differs.
    ''' </summary>
    Private Declare Function CuotasImssPat Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
            (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal Dia As Integer,
                    ByVal DiasDelPeriodo As Double, ByVal SalBasCotiz As Double,
                    ByVal PrimaDeRiesgoDeTrab As Double,
                                 ByVal SMGZ As Double) As Double

    ''' <summary>
    ''' The order flips back to SalBasCotiz then DiasDelPeriodo, unlike CuotasImssPat just above.
    ''' Both are Double, so a mix-up compiles and returns a figure computed on swapped inputs.
    ''' </summary>
    Private Declare Function CuotasInfonPat Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
        (ByVal Ejerc As Integer, ByVal Mes As Integer,
                ByVal SalBasCotiz As Double,
                ByVal DiasDelPeriodo As Double, ByVal SMGZ As Double) As Double

    ''' <summary>
    ''' CuotaImssInfonObr and CuotaImssObr take the same six arguments, with DiasDelPeriodo ahead of
    ''' SalBasCotiz as in the Pat combined calls, but with no premium argument.
    ''' </summary>
    Private Declare Function CuotaImssInfonObr Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
        (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal Dia As Integer, ByVal DiasDelPeriodo As Double, ByVal SalBasCotiz As Double,
         ByVal SMGZ As Double) As Double

    Private Declare Function CuotaImssObr Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
    (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal Dia As Integer, ByVal DiasDelPeriodo As Double, ByVal SalBasCotiz As Double,
     ByVal SMGZ As Double) As Double

    ''' <summary>
    ''' Has no date arguments at all: only DiasDelPeriodo, SalBasCotiz and SMGZ, in that order.
    ''' </summary>
    Private Declare Function CuotaInfonObr Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
  (ByVal DiasDelPeriodo As Double, ByVal SalBasCotiz As Double, ByVal SMGZ As Double) As Double


    ''' <summary>
    ''' Its Double result can be passed directly wherever a Double parameter below expects that kind
    ''' of value, such as ValorUMA in FondoDeAhoro or UmaFechaCalc in HorasExtrs.
    ''' </summary>
    Private Declare Function UnidadMedidaActualizacion Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
    (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal Dia As Integer, ByVal Resultado As Integer) As Double

    Private Declare Function UnidadMixtaINFONAVIT Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
   (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal Dia As Integer) As Double


    Private Declare Function IsrPerMensMasPrevSoc Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
    (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal Dia As Integer,
    ByVal Resultado As Integer, ByVal AreaGeog As Integer, ByVal DiasLaborPer As Double,
    ByVal SalarioDiario As Double, ByVal PrevSocTotalPer As Double, ByVal OtrosIngGrav As Double) As Double

    ''' <summary>
    ''' Five Integers are followed by four accumulated Doubles (DiasLaborAcum, IngGravAcum,
    ''' PrevSocAcum, PrevSocGravAcum) and then four for the current period: thirteen arguments in
    ''' all. The accumulated group must precede the period group.
    ''' </summary>
    Private Declare Function IsrAjusMensMasPrevSoc Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
        (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal Dia As Integer,
         ByVal Resultado As Integer, ByVal AreaGeog As Integer, ByVal DiasLaborAcum As Double,
         ByVal IngGravAcum As Double, ByVal PrevSocAcum As Double, ByVal PrevSocGravAcum As Double,
         ByVal DiasLaborPer As Double, ByVal SalarioDiario As Double,
         ByVal PrevSocTotalPer As Double, ByVal OtrosIngGravPer As Double) As Double

    ''' <summary>
    ''' Unlike IsrPerMensMasPrevSoc, the days and PrevSoc arguments here are the accumulated ones.
    ''' SalarioDiario keeps its place as the seventh argument in both.
    ''' </summary>
    Private Declare Function IsrPerAnualMasPrevSoc Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
    (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal Dia As Integer,
    ByVal Resultado As Integer, ByVal AreaGeog As Integer, ByVal DiasLaborAcum As Double,
   ByVal SalarioDiario As Double, ByVal PrevSocTotalPerAcum As Double, ByVal OtrosIngGravAcum As Double) As Double

    ''' <summary>
    ''' Takes the same thirteen arguments in the same order as IsrAjusMensMasPrevSoc, so a call site
    ''' can switch between the monthly and annual variants without reshaping its arguments.
    ''' </summary>
    Private Declare Function IsrAjusAnualMasPrevSoc Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
        (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal Dia As Integer,
         ByVal Resultado As Integer, ByVal AreaGeog As Integer, ByVal DiasLaborAcum As Double,
         ByVal IngGravAcum As Double, ByVal PrevSocAcum As Double, ByVal PrevSocGravAcum As Double,
         ByVal DiasLaborPer As Double, ByVal SalarioDiario As Double,
         ByVal PrevSocTotalPer As Double,
         ByVal OtrosIngGravPer As Double) As Double

    ''' <summary>
    ''' Ten Integers precede the single Double: the Baja triple, EjercicioSolic, SemanasCotiz,
    ''' Esposa, HijosMenores, Padres, EdadJubilac and Resultado. Their order is the only thing
    ''' telling the native side which value is which.
    ''' </summary>
    Private Declare Function PensLey73 Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
             (ByVal EjercicioBaja As Integer, ByVal MesBaja As Integer, ByVal DiaBaja As Integer,
              ByVal EjercicioSolic As Integer, ByVal SemanasCotiz As Integer,
        ByVal Esposa As Integer, ByVal HijosMenores As Integer, ByVal Padres As Integer,
        ByVal EdadJubilac As Integer, ByVal Resultado As Integer, ByVal SalDiarPromed As Double) As Double


    ''' <summary>
    ''' Shares PensLey73's tail from SemanasCotiz onward. A single date triple replaces the Baja
    ''' triple and EjercicioSolic, leaving nine Integers before SalDiarPromed.
    ''' </summary>
    Private Declare Function AsignacPensLey73 Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
             (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal Dia As Integer, ByVal SemanasCotiz As Integer,
                ByVal Esposa As Integer, ByVal HijosMenores As Integer, ByVal Padres As Integer,
              ByVal EdadJubilac As Integer, ByVal Resultado As Integer, ByVal SalDiarPromed As Double) As Double


    ''' <summary>
    ''' Works on year/month pairs with no day, origin pair before destination pair.
    ''' </summary>
    Private Declare Function ActualizaInflacAnual Lib "c:\AS-FisCalc\ElInpcTELRARA.dll" _
        (ByVal EjercicioOrigen As Integer,
         ByVal MesOrigen As Integer, ByVal EjercicioDestino As Integer,
         ByVal MesDestino As Integer, ByVal Respuesta As Integer,
         ByVal Importe As Double) As Double

    ''' <summary>
    ''' Takes only the origin and destination years, with no month or day.
    ''' </summary>
    Private Declare Function ActualizaPens73Anual Lib "c:\AS-FisCalc\ElInpcTELRARA.dll" _
            (ByVal EjercicioOrigen As Integer, ByVal EjercicioDestino As Integer,
             ByVal Respuesta As Integer, ByVal Importe As Double) As Double

    ''' <summary>
    ''' IsrDiar has no DiasDeCalculo argument, while each period variant from IsrSemana to IsrMens
    ''' takes one as a third Double.
    ''' </summary>
    Private Declare Function IsrDiar Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
            (ByVal Ejercicio As Integer, ByVal PercGrav As Double) As Double


    Private Declare Function IsrSemana Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal Ejercicio As Integer, ByVal PercGrav As Double, ByVal DiasDeCalculo As Double) As Double

    Private Declare Function IsrDecena Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal Ejercicio As Integer, ByVal PercGrav As Double, ByVal DiasDeCalculo As Double) As Double

    Private Declare Function IsrCatorcena Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
          (ByVal Ejercicio As Integer, ByVal PercGrav As Double, ByVal DiasDeCalculo As Double) As Double

    Private Declare Function IsrQuincena Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal Ejercicio As Integer, ByVal PercGrav As Double, ByVal DiasDeCalculo As Double) As Double

    Private Declare Function IsrMens Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
           (ByVal Ejercicio As Integer, ByVal PercGrav As Double, ByVal DiasDeCalculo As Double) As Double

    ''' <summary>
    ''' Takes a Bimestre number rather than a month, with TributAnual placed ahead of the year.
    ''' </summary>
    Private Declare Function IsrBimestreRIF Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
          (ByVal TributAnual As Integer, ByVal Ejercicio As Integer, ByVal Bimestre As Integer, ByVal Respuesta As Integer, ByVal IgresoGrav As Double) As Double

    ''' <summary>
    ''' Only the year, Respuesta and one amount cross the boundary here.
    ''' </summary>
    Private Declare Function IsrPorElIDE Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
       (ByVal Ejercicio As Integer, ByVal Respuesta As Integer, ByVal DepositosEnEfectivo As Double) As Double

    ''' <summary>
    ''' The two Integers come first, then four accumulated Doubles, then three for the last period:
    ''' nine arguments.
    ''' </summary>
    Private Declare Function IsrAjustPerMens Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
        (ByVal Ejercicio As Integer, ByVal Resultado As Integer, ByVal DiasAcumPer As Double, ByVal PercGravAcumPer As Double,
         ByVal IsrCausAcumPer As Double, ByVal SpeAplicAcumPer As Double, ByVal DiasUltimPer As Double, ByVal PercGravUltimPer As Double,
         ByVal OtrosIngGravPer As Double) As Double

    Private Declare Function IsrEjercAn Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
            (ByVal Ejercicio As Integer, ByVal PercGrav As Double, ByVal DiasDeCalculo As Double) As Double

    ''' <summary>
    ''' Takes exactly the same nine arguments in the same order as IsrAjustPerMens; only the entry
    ''' point differs.
    ''' </summary>
    Private Declare Function IsrAjustPerEjerc Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
        (ByVal Ejercicio As Integer, ByVal Resultado As Integer, ByVal DiasAcumPer As Double,
         ByVal PercGravAcumPer As Double, ByVal IsrCausAcumPer As Double, ByVal SpeAplicAcumPer As Double,
         ByVal DiasUltimPer As Double, ByVal PercGravUltimPer As Double,
         ByVal OtrosIngGravPer As Double) As Double

    Private Declare Function IsrAjustAnual Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
        (ByVal Ejercicio As Integer, ByVal Resul As Integer, ByVal PercGrav As Double,
         ByVal DiasDeCalculo As Double, ByVal ISRretenido As Double,
         ByVal SPEaplicado As Double, ByVal SPEmaximAnual As Double) As Double
    ''' <summary>
    ''' Each Spe function takes a Mes after the year, which the matching Isr period functions do
    ''' not, so callers must supply a month even when the Isr counterpart needs only the year.
    ''' </summary>
    Private Declare Function SpeDiar Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
       (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal PercGrav As Double) As Double

    Private Declare Function SpeSemana Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
         (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal PercGrav As Double,
         ByVal DiasDeCalculo As Double) As Double

    Private Declare Function SpeDecena Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
          (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal PercGrav As Double,
         ByVal DiasDeCalculo As Double) As Double

    Private Declare Function SpeCatorcena Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
         (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal PercGrav As Double,
         ByVal DiasDeCalculo As Double) As Double

    Private Declare Function SpeQuincena Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
        (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal PercGrav As Double,
         ByVal DiasDeCalculo As Double) As Double

    Private Declare Function SpeMens Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
         (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal PercGrav As Double,
         ByVal DiasDeCalculo As Double) As Double

    Private Declare Function SpeEjercAn Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
     (ByVal Ejercicio As Integer, ByVal Mes As Integer, ByVal PercGrav As Double,
     ByVal DiasDeCalculo As Double) As Double

    ''' <summary>
    ''' From TarifDiaria to TarifAnual, each Tarif declaration takes year, Respuesta and amount in
    ''' that order, except TarifBimestral, which inserts a Bimestre Integer after the year.
    ''' </summary>
    Private Declare Function TarifDiaria Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
    (ByVal Ejercicio As Integer, ByVal Respuesta As Integer, ByVal PercGrav As Double) As Double

    Private Declare Function TarifSemanal Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
      (ByVal Ejercicio As Integer, ByVal Respuesta As Integer, ByVal PercGrav As Double) As Double

    Private Declare Function TarifDecenal Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
       (ByVal Ejercicio As Integer, ByVal Respuesta As Integer, ByVal PercGrav As Double) As Double

    Private Declare Function TarifCatorcenal Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
         (ByVal Ejercicio As Integer, ByVal Respuesta As Integer, ByVal PercGrav As Double) As Double

    Private Declare Function TarifQuincenal Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
       (ByVal Ejercicio As Integer, ByVal Respuesta As Integer, ByVal PercGrav As Double) As Double

    Private Declare Function TarifMensual Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
      (ByVal Ejercicio As Integer, ByVal Respuesta As Integer, ByVal PercGrav As Double) As Double

    Private Declare Function TarifBimestral Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
     (ByVal Ejercicio As Integer, ByVal Bimestre As Integer, ByVal Respuesta As Integer, ByVal PercGrav As Double) As Double

    Private Declare Function TarifAnual Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
       (ByVal Ejercicio As Integer, ByVal Respuesta As Integer, ByVal PercGrav As Double) As Double

    ''' <summary>
    ''' TarifSubsParaEmp and TablaSubsParaEmp share one signature, with a Periodo Integer where the
    ''' Tarif functions take Respuesta. Identical arguments therefore reach two different exports.
    ''' </summary>
    Private Declare Function TarifSubsParaEmp Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
       (ByVal Ejercicio As Integer, ByVal Periodo As Integer, ByVal PercGrav As Double) As Double

    ''' <summary>
    ''' Each Aj variant, here and from TarifDiariaAj to TarifAnualAj, appends a Dias Double to the
    ''' matching non-Aj signature and otherwise keeps its order.
    ''' </summary>
    Private Declare Function TarifSubsParaEmpAj Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
      (ByVal Ejercicio As Integer, ByVal Periodo As Integer, ByVal PercGrav As Double, ByVal Dias As Double) As Double

    Private Declare Function TablaSubsParaEmp Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
    (ByVal Ejercicio As Integer, ByVal Periodo As Integer, ByVal PercGrav As Double) As Double


    Private Declare Function TarifDiariaAj Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
     (ByVal Ejercicio As Integer, ByVal Respuesta As Integer, ByVal PercGrav As Double, ByVal Dias As Double) As Double

    Private Declare Function TarifSemanalAj Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
       (ByVal Ejercicio As Integer, ByVal Respuesta As Integer, ByVal PercGrav As Double, ByVal Dias As Double) As Double

    Private Declare Function TarifDecenalAj Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
       (ByVal Ejercicio As Integer, ByVal Respuesta As Integer, ByVal PercGrav As Double, ByVal Dias As Double) As Double

    Private Declare Function TarifCatorcenalAj Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
         (ByVal Ejercicio As Integer, ByVal Respuesta As Integer, ByVal PercGrav As Double, ByVal Dias As Double) As Double

    Private Declare Function TarifQuincenalAj Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
        (ByVal Ejercicio As Integer, ByVal Respuesta As Integer, ByVal PercGrav As Double, ByVal Dias As Double) As Double

    Private Declare Function TarifMensualAj Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
       (ByVal Ejercicio As Integer, ByVal Respuesta As Integer, ByVal PercGrav As Double, ByVal Dias As Double) As Double

    Private Declare Function TarifAnualAj Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
        (ByVal Ejercicio As Integer, ByVal Respuesta As Integer, ByVal PercGrav As Double, ByVal Dias As Double) As Double

    ''' <summary>
    ''' The second Integer-returning declaration. Both inputs are Integer too, so no floating-point
    ''' value crosses this call.
    ''' </summary>
    Private Declare Function AusenSemRed Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
    (ByVal DiasLaborables As Integer, ByVal DiasDeAusencia As Integer) As Integer




    ''' <summary>
    ''' Carries an UnidadDeMedida Double between SegVivienda and SalBaseAportac that
    ''' AmortInfonPorcentDesc lacks. Moving a call between the two means adding or dropping an
    ''' argument in the middle of the list, not at the end.
    ''' </summary>
    Private Declare Function AmortInfonPorcDesc98 Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
       (ByVal DiasQueCotizo As Integer, ByVal PeriodosEnBim As Integer, ByVal RespuestaEsp As Integer,
        ByVal SegVivienda As Double,
        ByVal UnidadDeMedida As Double, ByVal SalBaseAportac As Double,
        ByVal PorcentDeDesc As Double) As Double

    Private Declare Function AmortInfonPorcentDesc Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
   (ByVal DiasQueCotizo As Integer, ByVal PeriodosEnBim As Integer, ByVal RespuestaEsp As Integer,
    ByVal SegVivienda As Double, ByVal SalBaseAportac As Double, ByVal PorcentDeDesc As Double) As Double

    ''' <summary>
    ''' DiasBimestre comes first here, ahead of DiasQueCotizo, whereas the two percentage variants
    ''' above start with DiasQueCotizo.
    ''' </summary>
    Private Declare Function AmortInfonCuotFija Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
      (ByVal DiasBimestre As Integer,
       ByVal DiasQueCotizo As Integer, ByVal PeriodosEnBim As Integer, ByVal RespuestaEsp As Integer,
        ByVal RetencionMens As Double,
        ByVal SegVivienda As Double) As Double

    ''' <summary>
    ''' The date triple leads, followed by DiasBimestre and DiasQueCotizo. FactorDeDesc is the final
    ''' Double.
    ''' </summary>
    Private Declare Function AmortInfonFactorDesc Lib "c:\AS-FisCalc\IsrCompTELRARA.dll" _
  (ByVal Ejerc As Integer, ByVal Mes As Integer, ByVal Dia As Integer,
    ByVal DiasBimestre As Integer, ByVal DiasQueCotizo As Integer,
    ByVal PeriodosEnBim As Integer, ByVal RespuestaEsp As Integer,
          ByVal SegVivienda As Double, ByVal FactorDeDesc As Double) As Double


    ''' <summary>
    ''' This binds a fourth library, SdosySalTELRARA.dll, which must sit in the same directory as the
    ''' other three.
    ''' </summary>
    Private Declare Function SBCMasIngreVar Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" (ByVal Respuesta As Integer, ByVal DiasDelBim As Double, ByVal SBCFijoBimAnt As Double, ByVal ImporteAcumBim As Double) As Double

    ''' <summary>
    ''' Three Integers then seven Doubles, ten arguments in all. SalMinGenZon and ValorUMA are
    ''' adjacent Doubles at the end, so swapping them compiles without complaint.
    ''' </summary>
    Private Declare Function FondoDeAhoro Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" ( _
                  ByVal TipoPagoNom As Integer, ByVal RetirosAnuales As Integer, ByVal Respuesta As Integer,
                  ByVal PorcAportObr As Double,
                  ByVal PorcAportPat As Double, ByVal SalarioDiario As Double, ByVal DiasDeCalculo As Double,
                  ByVal DiasDePeriodo As Double,
                  ByVal SalMinGenZon As Double, ByVal ValorUMA As Double) As Double

    Private Declare Function SalarioDiarNominal40 Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" (
        ByVal TipoPagoNom As Integer, ByVal TipoDeSalarioNom As Integer,
        ByVal DiasQueLabora As Double, ByVal HorasQueLabora As Double,
        ByVal SalarioDiarioBase As Double, ByVal TipoDeJornLab As Double,
        ByVal DiasNormalesPorPeriodo As Double) As Double


    ''' <summary>
    ''' Same seven parameters in the same order as SalarioDiarNominal40; only the entry point
    ''' differs. TipoDeJornLab is a Double in both, so an Integer code passed here widens to Double
    ''' with no loss.
    ''' </summary>
    Private Declare Function SalarioDiarNominal48 Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" (
        ByVal TipoPagoNom As Integer, ByVal TipoDeSalarioNom As Integer,
        ByVal DiasQueLabora As Double, ByVal HorasQueLabora As Double,
        ByVal SalarioDiarioBase As Double, ByVal TipoDeJornLab As Double,
        ByVal DiasNormalesPorPeriodo As Double) As Double

    Private Declare Function SueldoNomin40 Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" ( _
       ByVal TipoPagoNom As Integer, ByVal Respuesta As Integer, ByVal SalarioDiario As Double,
       ByVal DiasDeCalculo As Double, ByVal DiasDePeriodo As Double) As Double

    ''' <summary>
    ''' Matches SueldoNomin40 argument for argument, so the two are selected by which entry point is
    ''' called, not by argument shape.
    ''' </summary>
    Private Declare Function SueldoNomin48 Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" ( _
       ByVal TipoPagoNom As Integer, ByVal Respuesta As Integer, ByVal SalarioDiario As Double,
       ByVal DiasDeCalculo As Double, ByVal DiasDePeriodo As Double) As Double

    ''' <summary>
    ''' DiasLabTotales is an Integer while DiasDeAguinOpcion is a Double, so only the optional day
    ''' count can carry a fraction.
    ''' </summary>
    Private Declare Function Aguinald Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" (
        ByVal ElEjerc As Integer, ByVal Respuesta As Integer,
        ByVal DiasLabTotales As Integer, ByVal SalarioDiario As Double,
        ByVal DiasDeAguinOpcion As Double, ByVal SalMinGenZon As Double) As Double

    ''' <summary>
    ''' NumDeAlim is the only count among the Integers. The remaining five arguments are Doubles,
    ''' ending with SalMinDFoUma.
    ''' </summary>
    Private Declare Function Aliments Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" _
                (ByVal TipoPagoNom As Integer, ByVal Respuesta As Integer, ByVal NumDeAlim As Integer,
                 ByVal PagoPorAliment As Double,
                  ByVal SalarioDiarioInteg As Double, ByVal DiasDeCalculo As Double, ByVal DiasDePeriodo As Double,
                  ByVal SalMinDFoUma As Double) As Double

    ''' <summary>
    ''' Takes the same leading TipoPagoNom and Respuesta as Aliments, with no count Integer; the
    ''' remaining arguments are Doubles, again ending with SalMinDFoUma.
    ''' </summary>
    Private Declare Function Habitacin Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" _
                 (ByVal TipoPagoNom As Integer, ByVal Respuesta As Integer,
                  ByVal PagoMensPorHabit As Double,
                  ByVal SalarioDiarioInteg As Double, ByVal DiasDeCalculo As Double,
                  ByVal DiasDePeriodo As Double,
                  ByVal SalMinDFoUma As Double) As Double

    Private Declare Function Despens Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" (
        ByVal TipoPagoNom As Integer, ByVal Respuesta As Integer,
        ByVal SalarioDiario As Double, ByVal PorcAplcAlSalDiar As Double,
        ByVal DiasDeCalculo As Double, ByVal DiasDePeriodo As Double,
        ByVal SalMinGenZon As Double) As Double

    ''' <summary>
    ''' Seven Integers, one per slot from DiaUno to DiaSiete, come first in positional order, then
    ''' Respuesta. Counts must be supplied in slot order, and no slot can carry a fractional value.
    ''' </summary>
    Private Declare Function HorasExtrs Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" _
        (ByVal DiaUno As Integer, ByVal DiaDos As Integer, ByVal DiaTres As Integer,
         ByVal DiaCuatro As Integer, ByVal DiaCinco As Integer, ByVal DiaSeis As Integer,
         ByVal DiaSiete As Integer, ByVal Respuesta As Integer, ByVal HorasPorJornada As Double,
    ByVal SalarioDiario As Double, ByVal SalMinGenZon As Double,
          ByVal UmaFechaCalc As Double) As Double

    ''' <summary>
    ''' Two Integer day counts precede Respuesta, and the three Doubles that follow end with
    ''' SalMinGenZon.
    ''' </summary>
    Private Declare Function PrimaVacacion Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" (
        ByVal DiasDeVacDelEjerc As Integer, ByVal DiasDeVacDisf As Integer,
        ByVal Respuesta As Integer,
        ByVal SalarioDiario As Double, ByVal PorcPrimaVacacOpcion As Double,
        ByVal SalMinGenZon As Double) As Double

    Private Declare Function PrimaDominic Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" (
        ByVal DiasDePrimDom As Integer, ByVal Respuesta As Integer,
        ByVal SalarioDiario As Double, ByVal PorcPrimDomOpcion As Double,
        ByVal SalMinGenZon As Double) As Double

    Private Declare Function FactorDiasLabSem Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" _
        (ByVal DiasLaborados As Integer, ByVal DiasDeDescanso As Integer,
         ByVal Respuesta As Integer) As Double

    Private Declare Function FactorDiasLabDec Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" _
       (ByVal DiasLaborados As Integer, ByVal DiasDeDescanso As Integer,
        ByVal Respuesta As Integer) As Double

    Private Declare Function FactorDiasLabCat Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" _
       (ByVal DiasLaborados As Integer, ByVal DiasDeDescanso As Integer,
        ByVal Respuesta As Integer) As Double

    ''' <summary>
    ''' FactorDiasLabSem, FactorDiasLabDec and FactorDiasLabCat take only the worked and rest days
    ''' plus Respuesta. FactorDiasLabQuin adds DiasDelPeriodo in front, and FactorDiasLabMens also
    ''' adds QuieroAjusteDecenal, so the five cannot be called uniformly.
    ''' </summary>
    Private Declare Function FactorDiasLabQuin Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" _
      (ByVal DiasDelPeriodo As Integer, ByVal DiasLaborados As Integer,
       ByVal DiasDeDescanso As Integer, ByVal Respuesta As Integer) As Double

    Private Declare Function FactorDiasLabMens Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" _
    (ByVal DiasDelPeriodo As Integer, ByVal QuieroAjusteDecenal As Integer, ByVal DiasLaborados As Integer,
    ByVal DiasDeDescanso As Integer, ByVal Respuesta As Integer) As Double


    ''' <summary>
    ''' MontoExenHorExt sits between SalarioDiario and SalMinGenZon, so this call takes three
    ''' Doubles after its two Integers.
    ''' </summary>
    Private Declare Function DescansoLaborad Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" _
       (ByVal DiasDeDescLaborados As Integer, ByVal Respuesta As Integer,
        ByVal SalarioDiario As Double,
        ByVal MontoExenHorExt As Double, ByVal SalMinGenZon As Double) As Double
    Private Declare Function PremioPorAsistenc Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" _
    (ByVal TipoPagoNom As Integer, ByVal Respuesta As Integer, ByVal SBC As Double,
    ByVal PorcPagado As Double, ByVal DiasDeCalculo As Double, ByVal DiasDePeriodo As Double) As Double

    ''' <summary>
    ''' Has the same six arguments as PremioPorAsistenc. SBC is a Double, as is the value ElSBC
    ''' returns, so that result can feed this argument directly.
    ''' </summary>
    Private Declare Function PremioPorPuntualid Lib "c:\AS-FisCalc\SdosySalTELRARA.dll" _
      (ByVal TipoPagoNom As Integer, ByVal Respuesta As Integer, ByVal SBC As Double,
       ByVal PorcPagado As Double, ByVal DiasDeCalculo As Double, ByVal DiasDePeriodo As Double) As Double


End Module
