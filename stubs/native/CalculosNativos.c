/* Stand-in for the four native calculation libraries that 001_DaldeVan/src/InterfasesCpp.vb
   declares (IsrCompTELRARA.dll, ElInpcTELRARA.dll, SBCstdarTELRARA.dll, SdosySalTELRARA.dll under
   c:\AS-FisCalc). The real libraries and their tax tables cannot be had; this file gives one
   exported function per Declare, with the same parameters (VB Integer = int32_t, Double = double,
   all ByVal) in the same order, returning the sum of each argument times its position
   (1st x1, 2nd x2, ...), as double, or as int where the Declare returns Integer.
   Built with -DLIB_<name> once per library; see the target LibreriasNativas in 001_DaldeVan/src/DaldeVan.vbproj. */
#include <stdint.h>

#ifdef LIB_IsrCompTELRARA

double SalarioMinimoFrontera(int32_t Ejerc, int32_t Mes, int32_t Dia, int32_t ZonaHistSalarioMinimo, int32_t Respuesta)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * Dia + 4.0 * ZonaHistSalarioMinimo + 5.0 * Respuesta; }

double SalarioMinimoGeneral(int32_t Ejerc, int32_t Mes, int32_t Dia, int32_t ZonaDeSalarioMinimo, int32_t Respuesta)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * Dia + 4.0 * ZonaDeSalarioMinimo + 5.0 * Respuesta; }

double SalarioMinimoMexico(int32_t Ejerc, int32_t Mes, int32_t Dia, int32_t ZonaHistSalarioMinimo, int32_t Respuesta)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * Dia + 4.0 * ZonaHistSalarioMinimo + 5.0 * Respuesta; }

double IsrExtraordinarioRLISR(int32_t Ejercicio, int32_t Mes, int32_t Dia, int32_t Resultado, int32_t AreaGeog, int32_t TipoDePago, double MontoDeLaPrestacion, double SalarioDiario)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * Dia + 4.0 * Resultado + 5.0 * AreaGeog + 6.0 * TipoDePago + 7.0 * MontoDeLaPrestacion + 8.0 * SalarioDiario; }

double CuotaFijaEnfyMat(int32_t Ejerc, int32_t Mes, int32_t Dia, double DiasDelPeriodo)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * Dia + 4.0 * DiasDelPeriodo; }

double CuotaExedEnfyMatPat(int32_t Ejerc, int32_t Mes, int32_t Dia, double SalBasCotiz, double DiasDelPeriodo)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * Dia + 4.0 * SalBasCotiz + 5.0 * DiasDelPeriodo; }

double CuotaDeEnfyMatPresDinPat(double SalBasCotiz, double DiasDelPeriodo)
{ return 1.0 * SalBasCotiz + 2.0 * DiasDelPeriodo; }

double CuotaDEnfyMatGastMedPensPat(double SalBasCotiz, double DiasDelPeriodo)
{ return 1.0 * SalBasCotiz + 2.0 * DiasDelPeriodo; }

double CuotaDeRiesgoDTrabajo(double PrimaDeRiesgoDeTrab, double SalBasCotiz, double DiasDelPeriodo)
{ return 1.0 * PrimaDeRiesgoDeTrab + 2.0 * SalBasCotiz + 3.0 * DiasDelPeriodo; }

double CuotaDInvyVidaPat(double SalBasCotiz, double DiasDelPeriodo)
{ return 1.0 * SalBasCotiz + 2.0 * DiasDelPeriodo; }

double CuotaDGuarderia(double SalBasCotiz, double DiasDelPeriodo)
{ return 1.0 * SalBasCotiz + 2.0 * DiasDelPeriodo; }

double CuotaDRetiro(double SalBasCotiz, double DiasDelPeriodo)
{ return 1.0 * SalBasCotiz + 2.0 * DiasDelPeriodo; }

double CuotaDCesyVejPat(int32_t Ejerc, int32_t Mes, double SalBasCotiz, double DiasDelPeriodo, double SMGZ)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * SalBasCotiz + 4.0 * DiasDelPeriodo + 5.0 * SMGZ; }

double BuscaCuotaCEAV(int32_t Ejerc, int32_t Mes, double SalBasCotiz, double SMGZ)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * SalBasCotiz + 4.0 * SMGZ; }

double BuscaOtrasCuotasImssInfon(int32_t Ejerc, int32_t Mes, int32_t CualCuota)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * CualCuota; }

double CuotaDAportInfon(double SalBasCotiz, double DiasDelPeriodo)
{ return 1.0 * SalBasCotiz + 2.0 * DiasDelPeriodo; }

double CuotaExedEnfyMatEmp(int32_t Ejerc, int32_t Mes, int32_t Dia, double SalBasCotiz, double DiasDelPeriodo)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * Dia + 4.0 * SalBasCotiz + 5.0 * DiasDelPeriodo; }

double CuotaDEnfyMatPrestDinEmp(double SalBasCotiz, double DiasDelPeriodo)
{ return 1.0 * SalBasCotiz + 2.0 * DiasDelPeriodo; }

double CuotaDEnfyMatGastMedPensEmp(double SalBasCotiz, double DiasDelPeriodo)
{ return 1.0 * SalBasCotiz + 2.0 * DiasDelPeriodo; }

double CuotaDInvyVidaEmp(double SalBasCotiz, double DiasDelPeriodo)
{ return 1.0 * SalBasCotiz + 2.0 * DiasDelPeriodo; }

double CuotaDCesyVejEmp(double SalBasCotiz, double DiasDelPeriodo)
{ return 1.0 * SalBasCotiz + 2.0 * DiasDelPeriodo; }

double CalculaCuotaMod40(int32_t Ejerc, int32_t Mes, int32_t Dia, int32_t RespuestaEsp, int32_t DiasDelPeriodo, double SalBasCotiz, double SMGZ)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * Dia + 4.0 * RespuestaEsp + 5.0 * DiasDelPeriodo + 6.0 * SalBasCotiz + 7.0 * SMGZ; }

double CuotaImssInfonPat(int32_t Ejerc, int32_t Mes, int32_t Dia, double DiasDelPeriodo, double SalBasCotiz, double PrimaDeRiesgoDeTrab, double SMGZ)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * Dia + 4.0 * DiasDelPeriodo + 5.0 * SalBasCotiz + 6.0 * PrimaDeRiesgoDeTrab + 7.0 * SMGZ; }

double CuotasImssPat(int32_t Ejerc, int32_t Mes, int32_t Dia, double DiasDelPeriodo, double SalBasCotiz, double PrimaDeRiesgoDeTrab, double SMGZ)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * Dia + 4.0 * DiasDelPeriodo + 5.0 * SalBasCotiz + 6.0 * PrimaDeRiesgoDeTrab + 7.0 * SMGZ; }

double CuotasInfonPat(int32_t Ejerc, int32_t Mes, double SalBasCotiz, double DiasDelPeriodo, double SMGZ)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * SalBasCotiz + 4.0 * DiasDelPeriodo + 5.0 * SMGZ; }

double CuotaImssInfonObr(int32_t Ejerc, int32_t Mes, int32_t Dia, double DiasDelPeriodo, double SalBasCotiz, double SMGZ)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * Dia + 4.0 * DiasDelPeriodo + 5.0 * SalBasCotiz + 6.0 * SMGZ; }

double CuotaImssObr(int32_t Ejerc, int32_t Mes, int32_t Dia, double DiasDelPeriodo, double SalBasCotiz, double SMGZ)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * Dia + 4.0 * DiasDelPeriodo + 5.0 * SalBasCotiz + 6.0 * SMGZ; }

double CuotaInfonObr(double DiasDelPeriodo, double SalBasCotiz, double SMGZ)
{ return 1.0 * DiasDelPeriodo + 2.0 * SalBasCotiz + 3.0 * SMGZ; }

double UnidadMedidaActualizacion(int32_t Ejerc, int32_t Mes, int32_t Dia, int32_t Resultado)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * Dia + 4.0 * Resultado; }

double UnidadMixtaINFONAVIT(int32_t Ejerc, int32_t Mes, int32_t Dia)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * Dia; }

double IsrPerMensMasPrevSoc(int32_t Ejercicio, int32_t Mes, int32_t Dia, int32_t Resultado, int32_t AreaGeog, double DiasLaborPer, double SalarioDiario, double PrevSocTotalPer, double OtrosIngGrav)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * Dia + 4.0 * Resultado + 5.0 * AreaGeog + 6.0 * DiasLaborPer + 7.0 * SalarioDiario + 8.0 * PrevSocTotalPer + 9.0 * OtrosIngGrav; }

double IsrAjusMensMasPrevSoc(int32_t Ejercicio, int32_t Mes, int32_t Dia, int32_t Resultado, int32_t AreaGeog, double DiasLaborAcum, double IngGravAcum, double PrevSocAcum, double PrevSocGravAcum, double DiasLaborPer, double SalarioDiario, double PrevSocTotalPer, double OtrosIngGravPer)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * Dia + 4.0 * Resultado + 5.0 * AreaGeog + 6.0 * DiasLaborAcum + 7.0 * IngGravAcum + 8.0 * PrevSocAcum + 9.0 * PrevSocGravAcum + 10.0 * DiasLaborPer + 11.0 * SalarioDiario + 12.0 * PrevSocTotalPer + 13.0 * OtrosIngGravPer; }

double IsrPerAnualMasPrevSoc(int32_t Ejercicio, int32_t Mes, int32_t Dia, int32_t Resultado, int32_t AreaGeog, double DiasLaborAcum, double SalarioDiario, double PrevSocTotalPerAcum, double OtrosIngGravAcum)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * Dia + 4.0 * Resultado + 5.0 * AreaGeog + 6.0 * DiasLaborAcum + 7.0 * SalarioDiario + 8.0 * PrevSocTotalPerAcum + 9.0 * OtrosIngGravAcum; }

double IsrAjusAnualMasPrevSoc(int32_t Ejercicio, int32_t Mes, int32_t Dia, int32_t Resultado, int32_t AreaGeog, double DiasLaborAcum, double IngGravAcum, double PrevSocAcum, double PrevSocGravAcum, double DiasLaborPer, double SalarioDiario, double PrevSocTotalPer, double OtrosIngGravPer)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * Dia + 4.0 * Resultado + 5.0 * AreaGeog + 6.0 * DiasLaborAcum + 7.0 * IngGravAcum + 8.0 * PrevSocAcum + 9.0 * PrevSocGravAcum + 10.0 * DiasLaborPer + 11.0 * SalarioDiario + 12.0 * PrevSocTotalPer + 13.0 * OtrosIngGravPer; }

double PensLey73(int32_t EjercicioBaja, int32_t MesBaja, int32_t DiaBaja, int32_t EjercicioSolic, int32_t SemanasCotiz, int32_t Esposa, int32_t HijosMenores, int32_t Padres, int32_t EdadJubilac, int32_t Resultado, double SalDiarPromed)
{ return 1.0 * EjercicioBaja + 2.0 * MesBaja + 3.0 * DiaBaja + 4.0 * EjercicioSolic + 5.0 * SemanasCotiz + 6.0 * Esposa + 7.0 * HijosMenores + 8.0 * Padres + 9.0 * EdadJubilac + 10.0 * Resultado + 11.0 * SalDiarPromed; }

double AsignacPensLey73(int32_t Ejercicio, int32_t Mes, int32_t Dia, int32_t SemanasCotiz, int32_t Esposa, int32_t HijosMenores, int32_t Padres, int32_t EdadJubilac, int32_t Resultado, double SalDiarPromed)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * Dia + 4.0 * SemanasCotiz + 5.0 * Esposa + 6.0 * HijosMenores + 7.0 * Padres + 8.0 * EdadJubilac + 9.0 * Resultado + 10.0 * SalDiarPromed; }

double IsrDiar(int32_t Ejercicio, double PercGrav)
{ return 1.0 * Ejercicio + 2.0 * PercGrav; }

double IsrSemana(int32_t Ejercicio, double PercGrav, double DiasDeCalculo)
{ return 1.0 * Ejercicio + 2.0 * PercGrav + 3.0 * DiasDeCalculo; }

double IsrDecena(int32_t Ejercicio, double PercGrav, double DiasDeCalculo)
{ return 1.0 * Ejercicio + 2.0 * PercGrav + 3.0 * DiasDeCalculo; }

double IsrCatorcena(int32_t Ejercicio, double PercGrav, double DiasDeCalculo)
{ return 1.0 * Ejercicio + 2.0 * PercGrav + 3.0 * DiasDeCalculo; }

double IsrQuincena(int32_t Ejercicio, double PercGrav, double DiasDeCalculo)
{ return 1.0 * Ejercicio + 2.0 * PercGrav + 3.0 * DiasDeCalculo; }

double IsrMens(int32_t Ejercicio, double PercGrav, double DiasDeCalculo)
{ return 1.0 * Ejercicio + 2.0 * PercGrav + 3.0 * DiasDeCalculo; }

double IsrBimestreRIF(int32_t TributAnual, int32_t Ejercicio, int32_t Bimestre, int32_t Respuesta, double IgresoGrav)
{ return 1.0 * TributAnual + 2.0 * Ejercicio + 3.0 * Bimestre + 4.0 * Respuesta + 5.0 * IgresoGrav; }

double IsrPorElIDE(int32_t Ejercicio, int32_t Respuesta, double DepositosEnEfectivo)
{ return 1.0 * Ejercicio + 2.0 * Respuesta + 3.0 * DepositosEnEfectivo; }

double IsrAjustPerMens(int32_t Ejercicio, int32_t Resultado, double DiasAcumPer, double PercGravAcumPer, double IsrCausAcumPer, double SpeAplicAcumPer, double DiasUltimPer, double PercGravUltimPer, double OtrosIngGravPer)
{ return 1.0 * Ejercicio + 2.0 * Resultado + 3.0 * DiasAcumPer + 4.0 * PercGravAcumPer + 5.0 * IsrCausAcumPer + 6.0 * SpeAplicAcumPer + 7.0 * DiasUltimPer + 8.0 * PercGravUltimPer + 9.0 * OtrosIngGravPer; }

double IsrEjercAn(int32_t Ejercicio, double PercGrav, double DiasDeCalculo)
{ return 1.0 * Ejercicio + 2.0 * PercGrav + 3.0 * DiasDeCalculo; }

double IsrAjustPerEjerc(int32_t Ejercicio, int32_t Resultado, double DiasAcumPer, double PercGravAcumPer, double IsrCausAcumPer, double SpeAplicAcumPer, double DiasUltimPer, double PercGravUltimPer, double OtrosIngGravPer)
{ return 1.0 * Ejercicio + 2.0 * Resultado + 3.0 * DiasAcumPer + 4.0 * PercGravAcumPer + 5.0 * IsrCausAcumPer + 6.0 * SpeAplicAcumPer + 7.0 * DiasUltimPer + 8.0 * PercGravUltimPer + 9.0 * OtrosIngGravPer; }

double IsrAjustAnual(int32_t Ejercicio, int32_t Resul, double PercGrav, double DiasDeCalculo, double ISRretenido, double SPEaplicado, double SPEmaximAnual)
{ return 1.0 * Ejercicio + 2.0 * Resul + 3.0 * PercGrav + 4.0 * DiasDeCalculo + 5.0 * ISRretenido + 6.0 * SPEaplicado + 7.0 * SPEmaximAnual; }

double SpeDiar(int32_t Ejercicio, int32_t Mes, double PercGrav)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * PercGrav; }

double SpeSemana(int32_t Ejercicio, int32_t Mes, double PercGrav, double DiasDeCalculo)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * PercGrav + 4.0 * DiasDeCalculo; }

double SpeDecena(int32_t Ejercicio, int32_t Mes, double PercGrav, double DiasDeCalculo)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * PercGrav + 4.0 * DiasDeCalculo; }

double SpeCatorcena(int32_t Ejercicio, int32_t Mes, double PercGrav, double DiasDeCalculo)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * PercGrav + 4.0 * DiasDeCalculo; }

double SpeQuincena(int32_t Ejercicio, int32_t Mes, double PercGrav, double DiasDeCalculo)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * PercGrav + 4.0 * DiasDeCalculo; }

double SpeMens(int32_t Ejercicio, int32_t Mes, double PercGrav, double DiasDeCalculo)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * PercGrav + 4.0 * DiasDeCalculo; }

double SpeEjercAn(int32_t Ejercicio, int32_t Mes, double PercGrav, double DiasDeCalculo)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * PercGrav + 4.0 * DiasDeCalculo; }

double TarifDiaria(int32_t Ejercicio, int32_t Respuesta, double PercGrav)
{ return 1.0 * Ejercicio + 2.0 * Respuesta + 3.0 * PercGrav; }

double TarifSemanal(int32_t Ejercicio, int32_t Respuesta, double PercGrav)
{ return 1.0 * Ejercicio + 2.0 * Respuesta + 3.0 * PercGrav; }

double TarifDecenal(int32_t Ejercicio, int32_t Respuesta, double PercGrav)
{ return 1.0 * Ejercicio + 2.0 * Respuesta + 3.0 * PercGrav; }

double TarifCatorcenal(int32_t Ejercicio, int32_t Respuesta, double PercGrav)
{ return 1.0 * Ejercicio + 2.0 * Respuesta + 3.0 * PercGrav; }

double TarifQuincenal(int32_t Ejercicio, int32_t Respuesta, double PercGrav)
{ return 1.0 * Ejercicio + 2.0 * Respuesta + 3.0 * PercGrav; }

double TarifMensual(int32_t Ejercicio, int32_t Respuesta, double PercGrav)
{ return 1.0 * Ejercicio + 2.0 * Respuesta + 3.0 * PercGrav; }

double TarifBimestral(int32_t Ejercicio, int32_t Bimestre, int32_t Respuesta, double PercGrav)
{ return 1.0 * Ejercicio + 2.0 * Bimestre + 3.0 * Respuesta + 4.0 * PercGrav; }

double TarifAnual(int32_t Ejercicio, int32_t Respuesta, double PercGrav)
{ return 1.0 * Ejercicio + 2.0 * Respuesta + 3.0 * PercGrav; }

double TarifSubsParaEmp(int32_t Ejercicio, int32_t Periodo, double PercGrav)
{ return 1.0 * Ejercicio + 2.0 * Periodo + 3.0 * PercGrav; }

double TarifSubsParaEmpAj(int32_t Ejercicio, int32_t Periodo, double PercGrav, double Dias)
{ return 1.0 * Ejercicio + 2.0 * Periodo + 3.0 * PercGrav + 4.0 * Dias; }

double TablaSubsParaEmp(int32_t Ejercicio, int32_t Periodo, double PercGrav)
{ return 1.0 * Ejercicio + 2.0 * Periodo + 3.0 * PercGrav; }

double TarifDiariaAj(int32_t Ejercicio, int32_t Respuesta, double PercGrav, double Dias)
{ return 1.0 * Ejercicio + 2.0 * Respuesta + 3.0 * PercGrav + 4.0 * Dias; }

double TarifSemanalAj(int32_t Ejercicio, int32_t Respuesta, double PercGrav, double Dias)
{ return 1.0 * Ejercicio + 2.0 * Respuesta + 3.0 * PercGrav + 4.0 * Dias; }

double TarifDecenalAj(int32_t Ejercicio, int32_t Respuesta, double PercGrav, double Dias)
{ return 1.0 * Ejercicio + 2.0 * Respuesta + 3.0 * PercGrav + 4.0 * Dias; }

double TarifCatorcenalAj(int32_t Ejercicio, int32_t Respuesta, double PercGrav, double Dias)
{ return 1.0 * Ejercicio + 2.0 * Respuesta + 3.0 * PercGrav + 4.0 * Dias; }

double TarifQuincenalAj(int32_t Ejercicio, int32_t Respuesta, double PercGrav, double Dias)
{ return 1.0 * Ejercicio + 2.0 * Respuesta + 3.0 * PercGrav + 4.0 * Dias; }

double TarifMensualAj(int32_t Ejercicio, int32_t Respuesta, double PercGrav, double Dias)
{ return 1.0 * Ejercicio + 2.0 * Respuesta + 3.0 * PercGrav + 4.0 * Dias; }

double TarifAnualAj(int32_t Ejercicio, int32_t Respuesta, double PercGrav, double Dias)
{ return 1.0 * Ejercicio + 2.0 * Respuesta + 3.0 * PercGrav + 4.0 * Dias; }

int32_t AusenSemRed(int32_t DiasLaborables, int32_t DiasDeAusencia)
{ return 1 * DiasLaborables + 2 * DiasDeAusencia; }

double AmortInfonPorcDesc98(int32_t DiasQueCotizo, int32_t PeriodosEnBim, int32_t RespuestaEsp, double SegVivienda, double UnidadDeMedida, double SalBaseAportac, double PorcentDeDesc)
{ return 1.0 * DiasQueCotizo + 2.0 * PeriodosEnBim + 3.0 * RespuestaEsp + 4.0 * SegVivienda + 5.0 * UnidadDeMedida + 6.0 * SalBaseAportac + 7.0 * PorcentDeDesc; }

double AmortInfonPorcentDesc(int32_t DiasQueCotizo, int32_t PeriodosEnBim, int32_t RespuestaEsp, double SegVivienda, double SalBaseAportac, double PorcentDeDesc)
{ return 1.0 * DiasQueCotizo + 2.0 * PeriodosEnBim + 3.0 * RespuestaEsp + 4.0 * SegVivienda + 5.0 * SalBaseAportac + 6.0 * PorcentDeDesc; }

double AmortInfonCuotFija(int32_t DiasBimestre, int32_t DiasQueCotizo, int32_t PeriodosEnBim, int32_t RespuestaEsp, double RetencionMens, double SegVivienda)
{ return 1.0 * DiasBimestre + 2.0 * DiasQueCotizo + 3.0 * PeriodosEnBim + 4.0 * RespuestaEsp + 5.0 * RetencionMens + 6.0 * SegVivienda; }

double AmortInfonFactorDesc(int32_t Ejerc, int32_t Mes, int32_t Dia, int32_t DiasBimestre, int32_t DiasQueCotizo, int32_t PeriodosEnBim, int32_t RespuestaEsp, double SegVivienda, double FactorDeDesc)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * Dia + 4.0 * DiasBimestre + 5.0 * DiasQueCotizo + 6.0 * PeriodosEnBim + 7.0 * RespuestaEsp + 8.0 * SegVivienda + 9.0 * FactorDeDesc; }

#endif

#ifdef LIB_ElInpcTELRARA

double ActualizaContrib(int32_t EjercEnQueSeDevPag, int32_t MesEnQueSeDevPag, int32_t DiaEnQueSeDevPag, int32_t EjercEnQueSePaga, int32_t MesEnQueSePaga, int32_t DiaEnQueSePaga, int32_t Respuesta, double Contribucion)
{ return 1.0 * EjercEnQueSeDevPag + 2.0 * MesEnQueSeDevPag + 3.0 * DiaEnQueSeDevPag + 4.0 * EjercEnQueSePaga + 5.0 * MesEnQueSePaga + 6.0 * DiaEnQueSePaga + 7.0 * Respuesta + 8.0 * Contribucion; }

double BuscaINPC(int32_t Ejercicio, int32_t Mes)
{ return 1.0 * Ejercicio + 2.0 * Mes; }

double BuscaElINPC(int32_t Ejercicio, int32_t Mes)
{ return 1.0 * Ejercicio + 2.0 * Mes; }

double ActualizaMod40(int32_t EjercEnQueSeDevPag, int32_t MesEnQueSeDevPag, int32_t DiaEnQueSeDevPag, int32_t EjercEnQueSePaga, int32_t MesEnQueSePaga, int32_t DiaEnQueSePaga, int32_t Respuesta, double ImportePorPagar)
{ return 1.0 * EjercEnQueSeDevPag + 2.0 * MesEnQueSeDevPag + 3.0 * DiaEnQueSeDevPag + 4.0 * EjercEnQueSePaga + 5.0 * MesEnQueSePaga + 6.0 * DiaEnQueSePaga + 7.0 * Respuesta + 8.0 * ImportePorPagar; }

double ActualizaValor(int32_t EjercDeOrigen, int32_t MesDeOrigen, int32_t DiaDeOrigen, int32_t EjercDeDestino, int32_t MesDeDestino, int32_t DiaDeDestino, int32_t Respuesta, double ImporteDeOrigen)
{ return 1.0 * EjercDeOrigen + 2.0 * MesDeOrigen + 3.0 * DiaDeOrigen + 4.0 * EjercDeDestino + 5.0 * MesDeDestino + 6.0 * DiaDeDestino + 7.0 * Respuesta + 8.0 * ImporteDeOrigen; }

double ActualizaInflacAnual(int32_t EjercicioOrigen, int32_t MesOrigen, int32_t EjercicioDestino, int32_t MesDestino, int32_t Respuesta, double Importe)
{ return 1.0 * EjercicioOrigen + 2.0 * MesOrigen + 3.0 * EjercicioDestino + 4.0 * MesDestino + 5.0 * Respuesta + 6.0 * Importe; }

double ActualizaPens73Anual(int32_t EjercicioOrigen, int32_t EjercicioDestino, int32_t Respuesta, double Importe)
{ return 1.0 * EjercicioOrigen + 2.0 * EjercicioDestino + 3.0 * Respuesta + 4.0 * Importe; }

#endif

#ifdef LIB_SBCstdarTELRARA

double AntigyDiasVacFechAct(int32_t DiaIngreso, int32_t MesIngreso, int32_t AnioIngreso, int32_t Respuesta)
{ return 1.0 * DiaIngreso + 2.0 * MesIngreso + 3.0 * AnioIngreso + 4.0 * Respuesta; }

int32_t SonLosDiasDelEjercicio(int32_t edAnio)
{ return 1 * edAnio; }

double AntigyDiasVacFechCalc(int32_t DiaIngreso, int32_t MesIngreso, int32_t AnioIngreso, int32_t DiaDeCalc, int32_t MesDeCalc, int32_t AnioDeCalc, int32_t Respuesta)
{ return 1.0 * DiaIngreso + 2.0 * MesIngreso + 3.0 * AnioIngreso + 4.0 * DiaDeCalc + 5.0 * MesDeCalc + 6.0 * AnioDeCalc + 7.0 * Respuesta; }

double ElFactorDeIntFechAct(int32_t DiaIngreso, int32_t MesIngreso, int32_t AnioIngreso, int32_t Respuesta, int32_t DiasAguinOpcional, int32_t DiasVacacOpcional, double PrimVacacOpcional, double PrimDominical)
{ return 1.0 * DiaIngreso + 2.0 * MesIngreso + 3.0 * AnioIngreso + 4.0 * Respuesta + 5.0 * DiasAguinOpcional + 6.0 * DiasVacacOpcional + 7.0 * PrimVacacOpcional + 8.0 * PrimDominical; }

double ElFactorDeIntFechCalc(int32_t DiaIngreso, int32_t MesIngreso, int32_t AnioIngreso, int32_t DiaDeCalc, int32_t MesDeCalc, int32_t AnioDeCalc, int32_t Respuesta, int32_t DiasAguinOpcional, int32_t DiasVacacOpcional, double PrimVacacOpcional, double PrimDominical)
{ return 1.0 * DiaIngreso + 2.0 * MesIngreso + 3.0 * AnioIngreso + 4.0 * DiaDeCalc + 5.0 * MesDeCalc + 6.0 * AnioDeCalc + 7.0 * Respuesta + 8.0 * DiasAguinOpcional + 9.0 * DiasVacacOpcional + 10.0 * PrimVacacOpcional + 11.0 * PrimDominical; }

double ElSBC(int32_t Ejercicio, int32_t Mes, int32_t Dia, int32_t Respuesta, double SalarioDiario, double FactorDeInt, double SalMinGenArea, double OtrosIngresDiarios, double SalarioVariabPorDia)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * Dia + 4.0 * Respuesta + 5.0 * SalarioDiario + 6.0 * FactorDeInt + 7.0 * SalMinGenArea + 8.0 * OtrosIngresDiarios + 9.0 * SalarioVariabPorDia; }

double ElSBCSemRed(int32_t Ejercicio, int32_t Mes, int32_t Dia, int32_t Respuesta, double DiasLaborables, double DiasDeDescanso, double SalarioDiario, double FactorDeInt, double SalMinGenArea, double OtrosIngresDiarios, double SalarioVariabPorDia)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * Dia + 4.0 * Respuesta + 5.0 * DiasLaborables + 6.0 * DiasDeDescanso + 7.0 * SalarioDiario + 8.0 * FactorDeInt + 9.0 * SalMinGenArea + 10.0 * OtrosIngresDiarios + 11.0 * SalarioVariabPorDia; }

double ElSBCJornRed(int32_t Ejercicio, int32_t Mes, int32_t Dia, int32_t Respuesta, int32_t TipoDePagoNom, int32_t TipoDeJornLab, double DiasDelPeriodoNom, double DiasDeDescansoPer, double DiasQueLabora, double HorasQueLabora, double SalarioDiario, double FactorDeInt, double SalMinGenArea, double OtrosIngresDiarios, double SalarioVariabPorDia)
{ return 1.0 * Ejercicio + 2.0 * Mes + 3.0 * Dia + 4.0 * Respuesta + 5.0 * TipoDePagoNom + 6.0 * TipoDeJornLab + 7.0 * DiasDelPeriodoNom + 8.0 * DiasDeDescansoPer + 9.0 * DiasQueLabora + 10.0 * HorasQueLabora + 11.0 * SalarioDiario + 12.0 * FactorDeInt + 13.0 * SalMinGenArea + 14.0 * OtrosIngresDiarios + 15.0 * SalarioVariabPorDia; }

double ElSDI(int32_t Ejerc, int32_t Mes, int32_t Dia, double SalarioDiario, double FactorDeInt, double SalMinGenArea)
{ return 1.0 * Ejerc + 2.0 * Mes + 3.0 * Dia + 4.0 * SalarioDiario + 5.0 * FactorDeInt + 6.0 * SalMinGenArea; }

#endif

#ifdef LIB_SdosySalTELRARA

double SBCMasIngreVar(int32_t Respuesta, double DiasDelBim, double SBCFijoBimAnt, double ImporteAcumBim)
{ return 1.0 * Respuesta + 2.0 * DiasDelBim + 3.0 * SBCFijoBimAnt + 4.0 * ImporteAcumBim; }

double FondoDeAhoro(int32_t TipoPagoNom, int32_t RetirosAnuales, int32_t Respuesta, double PorcAportObr, double PorcAportPat, double SalarioDiario, double DiasDeCalculo, double DiasDePeriodo, double SalMinGenZon, double ValorUMA)
{ return 1.0 * TipoPagoNom + 2.0 * RetirosAnuales + 3.0 * Respuesta + 4.0 * PorcAportObr + 5.0 * PorcAportPat + 6.0 * SalarioDiario + 7.0 * DiasDeCalculo + 8.0 * DiasDePeriodo + 9.0 * SalMinGenZon + 10.0 * ValorUMA; }

double SalarioDiarNominal40(int32_t TipoPagoNom, int32_t TipoDeSalarioNom, double DiasQueLabora, double HorasQueLabora, double SalarioDiarioBase, double TipoDeJornLab, double DiasNormalesPorPeriodo)
{ return 1.0 * TipoPagoNom + 2.0 * TipoDeSalarioNom + 3.0 * DiasQueLabora + 4.0 * HorasQueLabora + 5.0 * SalarioDiarioBase + 6.0 * TipoDeJornLab + 7.0 * DiasNormalesPorPeriodo; }

double SalarioDiarNominal48(int32_t TipoPagoNom, int32_t TipoDeSalarioNom, double DiasQueLabora, double HorasQueLabora, double SalarioDiarioBase, double TipoDeJornLab, double DiasNormalesPorPeriodo)
{ return 1.0 * TipoPagoNom + 2.0 * TipoDeSalarioNom + 3.0 * DiasQueLabora + 4.0 * HorasQueLabora + 5.0 * SalarioDiarioBase + 6.0 * TipoDeJornLab + 7.0 * DiasNormalesPorPeriodo; }

double SueldoNomin40(int32_t TipoPagoNom, int32_t Respuesta, double SalarioDiario, double DiasDeCalculo, double DiasDePeriodo)
{ return 1.0 * TipoPagoNom + 2.0 * Respuesta + 3.0 * SalarioDiario + 4.0 * DiasDeCalculo + 5.0 * DiasDePeriodo; }

double SueldoNomin48(int32_t TipoPagoNom, int32_t Respuesta, double SalarioDiario, double DiasDeCalculo, double DiasDePeriodo)
{ return 1.0 * TipoPagoNom + 2.0 * Respuesta + 3.0 * SalarioDiario + 4.0 * DiasDeCalculo + 5.0 * DiasDePeriodo; }

double Aguinald(int32_t ElEjerc, int32_t Respuesta, int32_t DiasLabTotales, double SalarioDiario, double DiasDeAguinOpcion, double SalMinGenZon)
{ return 1.0 * ElEjerc + 2.0 * Respuesta + 3.0 * DiasLabTotales + 4.0 * SalarioDiario + 5.0 * DiasDeAguinOpcion + 6.0 * SalMinGenZon; }

double Aliments(int32_t TipoPagoNom, int32_t Respuesta, int32_t NumDeAlim, double PagoPorAliment, double SalarioDiarioInteg, double DiasDeCalculo, double DiasDePeriodo, double SalMinDFoUma)
{ return 1.0 * TipoPagoNom + 2.0 * Respuesta + 3.0 * NumDeAlim + 4.0 * PagoPorAliment + 5.0 * SalarioDiarioInteg + 6.0 * DiasDeCalculo + 7.0 * DiasDePeriodo + 8.0 * SalMinDFoUma; }

double Habitacin(int32_t TipoPagoNom, int32_t Respuesta, double PagoMensPorHabit, double SalarioDiarioInteg, double DiasDeCalculo, double DiasDePeriodo, double SalMinDFoUma)
{ return 1.0 * TipoPagoNom + 2.0 * Respuesta + 3.0 * PagoMensPorHabit + 4.0 * SalarioDiarioInteg + 5.0 * DiasDeCalculo + 6.0 * DiasDePeriodo + 7.0 * SalMinDFoUma; }

double Despens(int32_t TipoPagoNom, int32_t Respuesta, double SalarioDiario, double PorcAplcAlSalDiar, double DiasDeCalculo, double DiasDePeriodo, double SalMinGenZon)
{ return 1.0 * TipoPagoNom + 2.0 * Respuesta + 3.0 * SalarioDiario + 4.0 * PorcAplcAlSalDiar + 5.0 * DiasDeCalculo + 6.0 * DiasDePeriodo + 7.0 * SalMinGenZon; }

double HorasExtrs(int32_t DiaUno, int32_t DiaDos, int32_t DiaTres, int32_t DiaCuatro, int32_t DiaCinco, int32_t DiaSeis, int32_t DiaSiete, int32_t Respuesta, double HorasPorJornada, double SalarioDiario, double SalMinGenZon, double UmaFechaCalc)
{ return 1.0 * DiaUno + 2.0 * DiaDos + 3.0 * DiaTres + 4.0 * DiaCuatro + 5.0 * DiaCinco + 6.0 * DiaSeis + 7.0 * DiaSiete + 8.0 * Respuesta + 9.0 * HorasPorJornada + 10.0 * SalarioDiario + 11.0 * SalMinGenZon + 12.0 * UmaFechaCalc; }

double PrimaVacacion(int32_t DiasDeVacDelEjerc, int32_t DiasDeVacDisf, int32_t Respuesta, double SalarioDiario, double PorcPrimaVacacOpcion, double SalMinGenZon)
{ return 1.0 * DiasDeVacDelEjerc + 2.0 * DiasDeVacDisf + 3.0 * Respuesta + 4.0 * SalarioDiario + 5.0 * PorcPrimaVacacOpcion + 6.0 * SalMinGenZon; }

double PrimaDominic(int32_t DiasDePrimDom, int32_t Respuesta, double SalarioDiario, double PorcPrimDomOpcion, double SalMinGenZon)
{ return 1.0 * DiasDePrimDom + 2.0 * Respuesta + 3.0 * SalarioDiario + 4.0 * PorcPrimDomOpcion + 5.0 * SalMinGenZon; }

double FactorDiasLabSem(int32_t DiasLaborados, int32_t DiasDeDescanso, int32_t Respuesta)
{ return 1.0 * DiasLaborados + 2.0 * DiasDeDescanso + 3.0 * Respuesta; }

double FactorDiasLabDec(int32_t DiasLaborados, int32_t DiasDeDescanso, int32_t Respuesta)
{ return 1.0 * DiasLaborados + 2.0 * DiasDeDescanso + 3.0 * Respuesta; }

double FactorDiasLabCat(int32_t DiasLaborados, int32_t DiasDeDescanso, int32_t Respuesta)
{ return 1.0 * DiasLaborados + 2.0 * DiasDeDescanso + 3.0 * Respuesta; }

double FactorDiasLabQuin(int32_t DiasDelPeriodo, int32_t DiasLaborados, int32_t DiasDeDescanso, int32_t Respuesta)
{ return 1.0 * DiasDelPeriodo + 2.0 * DiasLaborados + 3.0 * DiasDeDescanso + 4.0 * Respuesta; }

double FactorDiasLabMens(int32_t DiasDelPeriodo, int32_t QuieroAjusteDecenal, int32_t DiasLaborados, int32_t DiasDeDescanso, int32_t Respuesta)
{ return 1.0 * DiasDelPeriodo + 2.0 * QuieroAjusteDecenal + 3.0 * DiasLaborados + 4.0 * DiasDeDescanso + 5.0 * Respuesta; }

double DescansoLaborad(int32_t DiasDeDescLaborados, int32_t Respuesta, double SalarioDiario, double MontoExenHorExt, double SalMinGenZon)
{ return 1.0 * DiasDeDescLaborados + 2.0 * Respuesta + 3.0 * SalarioDiario + 4.0 * MontoExenHorExt + 5.0 * SalMinGenZon; }

double PremioPorAsistenc(int32_t TipoPagoNom, int32_t Respuesta, double SBC, double PorcPagado, double DiasDeCalculo, double DiasDePeriodo)
{ return 1.0 * TipoPagoNom + 2.0 * Respuesta + 3.0 * SBC + 4.0 * PorcPagado + 5.0 * DiasDeCalculo + 6.0 * DiasDePeriodo; }

double PremioPorPuntualid(int32_t TipoPagoNom, int32_t Respuesta, double SBC, double PorcPagado, double DiasDeCalculo, double DiasDePeriodo)
{ return 1.0 * TipoPagoNom + 2.0 * Respuesta + 3.0 * SBC + 4.0 * PorcPagado + 5.0 * DiasDeCalculo + 6.0 * DiasDePeriodo; }

#endif
