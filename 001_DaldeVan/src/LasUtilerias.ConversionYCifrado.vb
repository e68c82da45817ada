' Exposes worksheet functions to Excel through Excel-DNA attributes; each one builds a helper
' object from a companion library and forwards its arguments, so the wording, number rules and
' cipher all live in those helpers. The amount-to-words functions first set a default for an empty
' fraction flag. The cipher functions read the stored RFC and equipment values with
' DameRegedTELRARA, decode them with DesencriptaTELRARA(TipoNacTlac, ...), trim them and pass them
' on as keys, and each encrypting function has a decrypting partner that must supply the same keys
' in the same order. The license status function works out the days left from module-level license
' values and, once they run out, writes a registry value and resets file attributes.
' LaRutaEscribeRegistro is shared module state, so every function that reads the registry rebuilds
' it first.
Option Strict Off
Option Explicit On

Imports ExcelDna.Integration

Partial Public Module LasUtilerias

    ''' <summary>
    ''' Sets InternoEnDll, InternoEnTDI, ExternoEnBase and ExternoEnBase0 back to normal file
    ''' attributes, clearing read-only, hidden or system flags. All four calls share one Try, so if
    ''' one path fails, for example because the file is not there, the later paths are skipped. The
    ''' user sees the error text in a critical message box, and nothing is rethrown to the caller.
    ''' </summary>
    Public Sub RegresaAtributos()

        Try

            SetAttr(InternoEnDll, vbNormal)
            SetAttr(InternoEnTDI, vbNormal)
            SetAttr(ExternoEnBase, vbNormal)
            SetAttr(ExternoEnBase0, vbNormal)

        Catch ex As Exception

            MsgBox(ex.Message.ToString, vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Worksheet entry point that writes a peso amount in Spanish words. It calls ValidaUsuario
    ''' before converting, then leaves all wording to TradMoneda.ConvLet; this wrapper does no
    ''' digit-count check of its own.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Traduce el Importe numérico a su valor Monetario en LETRA PROTEGIDA EN PESOS y en ESPAÑOL; solo indique el Importe ó la Celda a traducir y también si lo desea traduce la Fracción numérica", _
              HelpTopic:="https://ayuda.hojas-contables.example/convertir-numeros-de-pesos-a-letra.html")> _
    Public Function ConvLet(<ExcelArgument(Description:="Ingrese ó indique el Importe que desea traducir, (un máximo de 15 dígitos, incluyendo fracciones) el valor a convertir es a Moneda Nacional Mexicana (Pesos)")> Importe As Double, _
                        <ExcelArgument(Description:="Escriba la Palabra: ""SI"" solo si desea que las Fracciones (Centavos) se traduzcan a Letra, pero NO escriba nada si estas fracciones NO deben ser convertidas")> TraducirFraccion As String) As String

        ' A new TradMoneda is created on every recalculation; no instance is kept between calls.
        Dim TradMoneda As New UtilMonedExTELRARA.TradMoneda

        ValidaUsuario()

        ' Only an exact empty string is replaced, so a blank argument becomes "NO". Any other
        ' text, such as "si" or "SI", reaches the helper unchanged, and how it is matched is up to
        ' that method.
        If TraducirFraccion = "" Then TraducirFraccion = "NO"
        ConvLet = TradMoneda.ConvLet(Importe, TraducirFraccion)

    End Function

    ''' <summary>
    ''' Dollar amount in Spanish words; it follows the same default-then-delegate flow as ConvLet
    ''' but uses TradMoneda.ConvLetDSp.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Traduce el Importe numérico a su valor Monetario en LETRA PROTEGIDA EN DOLARES y en ESPAÑOL; solo indique el Importe ó la Celda a traducir y si desea también la traducción de la Fracción numérica, escriba ""SI"" en Traducir Fracción", _
              HelpTopic:="https://ayuda.hojas-contables.example/convertir-numeros-de-dolares-a-letra-esp.html")> _
    Public Function ConvLetDSp(<ExcelArgument(Description:="Ingrese ó indique el Importe que desea traducir, (un máximo de 15 dígitos, incluyendo fracciones) el valor a convertir es a Moneda Norteamericana (Dólares) en Formato Internacional")> Importe As Double, _
                        <ExcelArgument(Description:="Escriba la Palabra: ""SI"" solo si desea que las Fracciones (Centavos) se traduzcan a Letra, pero NO escriba nada si estas fracciones NO deben ser convertidas")> TraducirFraccion As String) As String

        Dim TradMoneda As New UtilMonedExTELRARA.TradMoneda

        If TraducirFraccion = "" Then TraducirFraccion = "NO"
        ConvLetDSp = TradMoneda.ConvLetDSp(Importe, TraducirFraccion)

    End Function

    ''' <summary>
    ''' Dollar amount in English words. Here ValidaUsuario runs before the helper is created, while
    ''' ConvLet and ConvNumObj create it first; no step between the two depends on that order.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Traduce el Importe numérico a su valor Monetario en LETRA PROTEGIDA EN DOLARES y en INGLES; solo indique el Importe ó la Celda a traducir y si desea también la traducción de la Fracción numérica, escriba ""SI"" en Traducir Fracción", _
              HelpTopic:="https://ayuda.hojas-contables.example/convertir-numeros-de-dolares-a-letra-ing.html")> _
    Public Function ConvLetD(<ExcelArgument(Description:="Ingrese ó indique el Importe que desea traducir, (un máximo de 15 dígitos, incluyendo fracciones) el valor a convertir es a Moneda Norteamericana (Dólares) en Formato Internacional")> Importe As Double, _
                        <ExcelArgument(Description:="Escriba la Palabra: ""SI"" solo si desea que las Fracciones (Centavos) se traduzcan a Letra, pero NO escriba nada si estas fracciones NO deben ser convertidas")> TraducirFraccion As String) As String

        ValidaUsuario()

        Dim TradMoneda As New UtilMonedExTELRARA.TradMoneda

        ' The same empty-to-"NO" default as the other amount functions, so a blank cell never
        ' reaches ConvLetD as an empty flag.
        If TraducirFraccion = "" Then TraducirFraccion = "NO"
        ConvLetD = TradMoneda.ConvLetD(Importe, TraducirFraccion)

    End Function

    ''' <summary>
    ''' Euro amount in Spanish words; the default and delegation match the dollar versions, and the
    ''' wording comes from TradMoneda.ConvLetEu.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Traduce el Importe numérico a su valor Monetario en LETRA PROTEGIDA EN EUROS y en ESPAÑOL; solo indique el Importe ó la Celda a traducir y si desea también la traducción de la Fracción numérica, escriba ""SI"" en Traducir Fracción", _
              HelpTopic:="https://ayuda.hojas-contables.example/convertir-numeros-de-euros-a-letra-esp.html")> _
    Public Function ConvLetEu(<ExcelArgument(Description:="Ingrese ó indique el Importe que desea traducir, (un máximo de 15 dígitos, incluyendo fracciones) el valor a convertir es a Moneda de la Unión Europea (Euros) en Formato Internacional")> Importe As Double, _
                        <ExcelArgument(Description:="Escriba la Palabra: ""SI"" solo si desea que las Fracciones (Centimos) se traduzcan a Letra, pero NO escriba nada si estas fracciones NO deben ser convertidas")> TraducirFraccion As String) As String

        Dim TradMoneda As New UtilMonedExTELRARA.TradMoneda

        If TraducirFraccion = "" Then TraducirFraccion = "NO"
        ConvLetEu = TradMoneda.ConvLetEu(Importe, TraducirFraccion)

    End Function

    ''' <summary>
    ''' Writes a whole number followed by an object name in Spanish words. Unlike the amount
    ''' functions, the second argument gets no default: an empty Objeto is passed through as is.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Traduce el Valor numérico SIN FRACCIONES, a su expresión en LETRA PROTEGIDA y en ESPAÑOL; solo indique dicho Valor ó la Celda a traducir y si desea también la traducción del Nombre del Objeto, escríbalo en modo SINGULAR", _
              HelpTopic:="https://ayuda.hojas-contables.example/convertir-numeros-de-objetos-a-letra.html")> _
    Public Function ConvNumObj(<ExcelArgument(Description:="Ingrese ó indique el Importe que desea traducir, (un máximo de 15 dígitos, SIN incluir fracciones) el valor a convertir es en OBJETOS literales, el resultado se ajusta automáticamente")> Importe As Double, _
                        <ExcelArgument(Description:="Escriba el Nombre literal del Objeto a traducir en modo: SINGULAR, (Por Ejemplo: CAJA)")> Objeto As String) As String

        ValidaUsuario()

        Dim TradMoneda As New UtilMonedExTELRARA.TradMoneda

        ' The object name goes to the helper exactly as typed. The argument text asks for the
        ' singular form, and any adjustment to it happens inside ConvNumObj.
        ConvNumObj = TradMoneda.ConvNumObj(Importe, Objeto)

    End Function

    ''' <summary>
    ''' Thin wrapper that returns the NSS check digit as an Integer, computed by DigVerificNSS.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Genera el Dígito Verificador para el Numero del Instituto Mexicano del Seguro Social (IMSS) a partir de los DIEZ Dígitos naturales que le fueron asignados al Trabajador en su NSS", _
              HelpTopic:="https://ayuda.hojas-contables.example/calcular-digito-verificador-del-nss.html")> _
    Public Function DigVerificadorNSS(<ExcelArgument(Description:="Ingrese ó indique la Celda que contiene el Numero NSS, que el Instituto Mexicano del Seguro Social (IMSS) le ha asignado al Trabajador (deben ser DIEZ Dígitos naturales)")> _
                        ByVal NumDelIMSS As String) As Integer

        ' The parameter is a String, so a text cell with leading zeros reaches DigVerificNSS with
        ' those zeros intact.
        DigVerificadorNSS = DigVerificNSS(NumDelIMSS)

    End Function

    ''' <summary>
    ''' Checks or completes an NSS. Per its argument text, it accepts ten or eleven digits and
    ''' returns either the full number with its digit or the digit alone.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Verifica y/o AGREGA el Dígito Verificador; al Numero NSS, Que el Instituto Mexicano del Seguro Social (IMSS) le asigno al Trabajador.", _
              HelpTopic:="https://ayuda.hojas-contables.example/verificar-el-numero-del-ss.html")> _
    Public Function VerificaNSS(<ExcelArgument(Description:="Ingrese o indique la Celda que contiene el Numero NSS, que el Instituto Mexicano del Seguro Social (IMSS) le ha asignado al Trabajador (deben ser DIEZ u ONCE Dígitos naturales)")> _
                        ByVal NumDelIMSS As String, <ExcelArgument(Description:="Ingrese o indique la RESPUESTA que espera como resultado del cálculo: El Núm. 1 para obtener el NSS más el Digito Verificador o bien, el Núm. 2 para obtener SOLO el Digito Verificador")> _
                        ByVal Respuesta As Integer) As String

        ' Respuesta is passed straight through to VerificNSS: 1 asks for the NSS plus its check
        ' digit, 2 for the digit alone. Any other value is left for VerificNSS to handle.
        VerificaNSS = VerificNSS(NumDelIMSS, Respuesta)

    End Function

    ''' <summary>
    ''' Translates the numbers found inside mixed text into words; all parsing and word limits are
    ''' handled by the helper.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Traduce hasta 10 valores numéricos, integrados en un Texto mezclado a su valor REAL en LETRA y en ESPAÑOL; solo indique la Celda con el texto a traducir sin parámetros, la Traducción permite un MAXIMO de 14 dígitos por cada valor numérico NATURAL", _
              HelpTopic:="https://ayuda.hojas-contables.example/convertir-literales-alfanumericos-a-letra.html")> _
    Public Function TradLiter(<ExcelArgument(Description:="Ingrese ó indique el Texto Mezclado que desea traducir, SOLO se traducen los valores numéricos naturales que se encuentren DENTRO de las DIEZ primeras palabras, el valor a convertir es LITERAL")> ByVal TextoMixto As String) As String

        Dim TradLiteral As New UtilOtrosExTELRARA.TradLiter

        ' This wrapper adds no length or word-count check before handing the text to
        ' UtilOtrosExTELRARA.TradLiter.
        TradLiter = TradLiteral.TradLiter(TextoMixto)

    End Function

    ''' <summary>
    ''' The same TradLiter helper class serves the mixed-text, decimal-to-Roman and Roman-to-decimal
    ''' functions, and each call makes its own instance.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Convierte Importes Numéricos en formato Decimal de valores ENTEROS, a su respectiva representación y/ó valor en numeración ROMANA, los valores a traducir, solo pueden ingresados del 1 al 3999, modo natural y hasta el 9999 (condicionado)", _
              HelpTopic:="https://ayuda.hojas-contables.example/convertir-numeros-decimales-a-romanos.html")> _
    Public Function ConvDecimARom(<ExcelArgument(Description:="El valor a ingresar en este Campo; debe ser escrito hasta un máximo de cuatro (4) dígitos, SIN fracciones, en ésta traducción de Números Romanos condicional, usa la Letra ""Q"" como 5,000 y la ""Z"" como 10,000")> ByVal Numero As Integer) As String

        Dim TradLiteral As New UtilOtrosExTELRARA.TradLiter

        ' Range checks for the Roman output, including the extended symbols named in the argument
        ' text, belong to ConvDecimARom, not to this wrapper.
        ConvDecimARom = TradLiteral.ConvDecimARom(Numero)

    End Function

    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Convierte Importes Numéricos en formato de numeración Romana, a su respectiva representación y/ó valor en numeración DECIMAL, los valores a traducir, solo pueden traducidos del 1 al 3999, modo natural y hasta el 9999 (condicionado)", _
              HelpTopic:="https://ayuda.hojas-contables.example/convertir-numeros-romanos-a-decimales.html")> _
    Public Function ConvRomADecim(<ExcelArgument(Description:="El NUMERO a ingresar en este Campo; debe ser escrito en TEXTO con formato en numeración de tipo ROMANO, por Ejemplo: XXVII, la traducción de Números Romanos condicional, usa la Letra ""Q"" como 5,000 y la ""Z"" como 10,000")> ByVal Romano As String) As Integer

        Dim TradLiteral As New UtilOtrosExTELRARA.TradLiter

        ' Returns the decimal value as an Integer; which letters are accepted is decided by
        ' ConvRomADecim.
        ConvRomADecim = TradLiteral.ConvRomADecim(Romano)

    End Function

    ''' <summary>
    ''' Generic mode needs no stored license values, so unlike the RFC and equipment functions it
    ''' never touches LaRutaEscribeRegistro or the registry readers.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Encripta en MODO GENÉRICO y convierte a texto simple; los datos, que el usuario NO desee mostrar, pero manteniendo la interactividad con la Celda de origen", _
              HelpTopic:="https://ayuda.hojas-contables.example/encriptado-generico-tdi-fiscal.html")> _
    Public Function EncriptarTELRARA(<ExcelArgument(Description:="Es el dato contenido en la Celda de origen, que va a ser encriptado en MODO GENÉRICO, el resultado puede ser desvinculado del Origen que incluso puede eliminarse")> ByVal Dato As String) As String

        Dim UtilerCodEq As New UtilerCodEqTELRARA.UtilCodEqTELRARA

        ' Generic mode 1 reads no RFC or equipment key from the registry. DesencriptarTELRARA passes
        ' the same 1, so keep the two in step.
        EncriptarTELRARA = UtilerCodEq.EncriptaTELRARA(1, Dato)

    End Function

    ''' <summary>
    ''' Creates its own UtilCodEqTELRARA, so this function and EncriptarTELRARA share no state in
    ''' this module; the matching mode number is the only link between them.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Desencripta en MODO GENÉRICO y mantiene como texto simple; los datos, que el usuario desee mostrar en su estado original, pero manteniendo la interactividad con la Celda de origen", _
              HelpTopic:="https://ayuda.hojas-contables.example/desencriptado-generico-tdi-fiscal.html")> _
    Public Function DesencriptarTELRARA(<ExcelArgument(Description:="Es el dato ENCRIPTADO y contenido en la Celda de origen, que va a ser desencriptado en MODO GENÉRICO, el resultado puede ser desvinculado del Origen que incluso puede eliminarse")> ByVal Dato As String) As String

        Dim UtilerCodEq As New UtilerCodEqTELRARA.UtilCodEqTELRARA

        DesencriptarTELRARA = UtilerCodEq.DesencriptaTELRARA(1, Dato)

    End Function

    ''' <summary>
    ''' Encrypts with the decoded RFC as the only key. DesencriptaPorRFC derives its key through the
    ''' same read, decode and trim steps, which keeps the pair symmetric as far as this module is
    ''' concerned.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Encripta en BASE al RFC del Suscriptor y convierte a texto simple; los datos, que el usuario NO desee mostrar, pero manteniendo la interactividad con la Celda de origen", _
              HelpTopic:="https://ayuda.hojas-contables.example/encriptado-por-el-rfc.html")> _
    Public Function EncriptaPorRFC(<ExcelArgument(Description:="Es el dato contenido en la Celda de origen, que va a ser encriptado en BASE al RFC del Suscriptor, el resultado puede ser desvinculado del Origen que incluso puede eliminarse")> ByVal Dato As String) As String

        Dim UtilerCodEq As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        Dim ElRFC As String
        Dim RFCCifrado As String

        ' The path is rebuilt here rather than taken from an earlier call, because
        ' LaRutaEscribeRegistro is module state that every registry-reading function in this
        ' module writes.
        LaRutaEscribeRegistro = CarpetaBaseLic & SeccionDeLicInstal
        ' AreaDelRFC selects the stored entry. The value comes back still encoded and only becomes
        ' usable as a key after the TipoNacTlac decode.
        RFCCifrado = DameRegedTELRARA(LaRutaEscribeRegistro, AreaDelRFC)
        ' Trim removes surrounding spaces from the decoded RFC. Encrypting and decrypting both
        ' trim, so they feed the same key to UtilCodEqTELRARA.
        ElRFC = Trim(DesencriptaTELRARA(TipoNacTlac, RFCCifrado))

        ' EncriptaCtsTELRARA takes one key plus the data, unlike the three-argument
        ' EncriptarEnTELRARA used by the TOTAL and PERSONAL functions.
        EncriptaPorRFC = UtilerCodEq.EncriptaCtsTELRARA(ElRFC, Dato)

    End Function

    ''' <summary>
    ''' Decrypting partner of EncriptaPorRFC; it reads and decodes the RFC exactly as the encrypting
    ''' side does.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Desencripta en BASE al RFC del Suscriptor y mantiene como texto simple; los datos, que el usuario desee mostrar en su estado original, pero manteniendo la interactividad con la Celda de origen", _
              HelpTopic:="https://ayuda.hojas-contables.example/desencriptado-por-el-rfc.html")> _
    Public Function DesencriptaPorRFC(<ExcelArgument(Description:="Es el dato ENCRIPTADO y contenido en la Celda de origen, que va a ser desencriptado en BASE al RFC del Suscriptor, el resultado puede ser desvinculado del Origen que incluso puede eliminarse")> ByVal Dato As String) As String

        Dim UtilerCodEq As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        Dim ElRFC As String
        Dim RFCCifrado As String

        LaRutaEscribeRegistro = CarpetaBaseLic & SeccionDeLicInstal
        RFCCifrado = DameRegedTELRARA(LaRutaEscribeRegistro, AreaDelRFC)
        ElRFC = Trim(DesencriptaTELRARA(TipoNacTlac, RFCCifrado))

        ' The key must be the same trimmed, decoded RFC that EncriptaPorRFC used. Data encrypted
        ' with a different stored RFC is handed to the helper with the wrong key.
        DesencriptaPorRFC = UtilerCodEq.DesencriptaCtsTELRARA(ElRFC, Dato)

    End Function

    ''' <summary>
    ''' Same flow as EncriptaPorRFC, but the single key is the decoded equipment value instead of
    ''' the RFC.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Encripta en BASE al CODIGO DEL EQUIPO del Suscriptor y convierte a texto simple; los datos, que el usuario NO desee mostrar, pero manteniendo la interactividad con la Celda de origen", _
              HelpTopic:="https://ayuda.hojas-contables.example/encriptado-por-el-id-del-equipo.html")> _
    Public Function EncriptaPorIDdelEQUIPO(<ExcelArgument(Description:="Es el dato contenido en la Celda de origen, que va a ser encriptado en BASE al CODIGO DEL EQUIPO del Suscriptor, el resultado puede ser desvinculado del Origen que incluso puede eliminarse")> ByVal Dato As String) As String

        Dim UtilerCodEq As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        Dim ElEquipo As String
        Dim EquipoCifrado As String

        LaRutaEscribeRegistro = CarpetaBaseLic & SeccionDeLicInstal
        ' AreaDeEquipo selects the equipment entry under the same path used for the RFC.
        EquipoCifrado = DameRegedTELRARA(LaRutaEscribeRegistro, AreaDeEquipo)
        ElEquipo = Trim(DesencriptaTELRARA(TipoNacTlac, EquipoCifrado))

        ' Pairs with DesencriptaPorIDdelQUIPO, which builds its key by the same read, decode and
        ' trim steps.
        EncriptaPorIDdelEQUIPO = UtilerCodEq.EncriptaCtsTELRARA(ElEquipo, Dato)

    End Function

    ''' <summary>
    ''' Decrypting partner of EncriptaPorIDdelEQUIPO, keyed only by the trimmed, decoded equipment
    ''' value.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Desencripta en BASE al CODIGO DEL EQUIPO del Suscriptor y mantiene como texto simple; los datos, que el usuario desee mostrar en su estado original, pero manteniendo la interactividad con la Celda de origen", _
              HelpTopic:="https://ayuda.hojas-contables.example/desencriptado-por-el-id-del-equipo.html")> _
    Public Function DesencriptaPorIDdelQUIPO(<ExcelArgument(Description:="Es el dato ENCRIPTADO y contenido en la Celda de origen, que va a ser desencriptado en BASE al CODIGO DEL EQUIPO del Suscriptor, el resultado puede ser desvinculado del Origen que incluso puede eliminarse")> ByVal Dato As String) As String

        Dim UtilerCodEq As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        Dim ElEquipo As String
        Dim EquipoCifrado As String

        LaRutaEscribeRegistro = CarpetaBaseLic & SeccionDeLicInstal
        EquipoCifrado = DameRegedTELRARA(LaRutaEscribeRegistro, AreaDeEquipo)
        ElEquipo = Trim(DesencriptaTELRARA(TipoNacTlac, EquipoCifrado))

        DesencriptaPorIDdelQUIPO = UtilerCodEq.DesencriptaCtsTELRARA(ElEquipo, Dato)

    End Function

    ''' <summary>
    ''' Uses both stored keys, the RFC first and the equipment value second. DesencriptadoTOTAL
    ''' passes them in that same order; swapping them would put each value in the other's key slot
    ''' of EncriptarEnTELRARA.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Encripta en BASE AL RFC Y AL CODIGO DEL EQUIPO del Suscriptor y convierte a texto simple; los datos, que el usuario NO desee mostrar, pero manteniendo la interactividad con la Celda de origen", _
              HelpTopic:="https://ayuda.hojas-contables.example/encriptado-total-de-datos.html")> _
    Public Function EncriptadoTOTAL(<ExcelArgument(Description:="Es el dato contenido en la Celda de origen, que va a ser encriptado en BASE AL RFC Y AL CODIGO DEL EQUIPO del Suscriptor, el resultado puede ser desvinculado del Origen que incluso puede eliminarse")> ByVal Dato As String) As String

        Dim UtilerCodEq As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        Dim ElRFC As String
        Dim RFCCifrado As String
        Dim ElEquipo As String
        Dim EquipoCifrado As String

        ' Both keys live under the same path, so one assignment serves both lookups.
        LaRutaEscribeRegistro = CarpetaBaseLic & SeccionDeLicInstal
        RFCCifrado = DameRegedTELRARA(LaRutaEscribeRegistro, AreaDelRFC)
        ElRFC = Trim(DesencriptaTELRARA(TipoNacTlac, RFCCifrado))
        EquipoCifrado = DameRegedTELRARA(LaRutaEscribeRegistro, AreaDeEquipo)
        ElEquipo = Trim(DesencriptaTELRARA(TipoNacTlac, EquipoCifrado))

        ' The argument order here is RFC, equipment, data, and it must match the call in
        ' DesencriptadoTOTAL.
        EncriptadoTOTAL = UtilerCodEq.EncriptarEnTELRARA(ElRFC, ElEquipo, Dato)

    End Function

    ''' <summary>
    ''' Reverses EncriptadoTOTAL by reading both stored keys the same way and passing them in the
    ''' same slots.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Desencripta en BASE AL RFC Y AL CODIGO DEL EQUIPO del Suscriptor y mantiene como texto simple; los datos, que el usuario desee mostrar en su estado original, pero manteniendo la interactividad con la Celda de origen", _
              HelpTopic:="https://ayuda.hojas-contables.example/desencriptado-total-de-datos.html")> _
    Public Function DesencriptadoTOTAL(<ExcelArgument(Description:="Es el dato ENCRIPTADO y contenido en la Celda de origen, que va a ser desencriptado en BASE AL RFC Y AL CODIGO DEL EQUIPO del Suscriptor, el resultado puede ser desvinculado del Origen que incluso puede eliminarse")> ByVal Dato As String) As String

        Dim UtilerCodEq As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        Dim ElRFC As String
        Dim RFCCifrado As String
        Dim ElEquipo As String
        Dim EquipoCifrado As String

        LaRutaEscribeRegistro = CarpetaBaseLic & SeccionDeLicInstal
        RFCCifrado = DameRegedTELRARA(LaRutaEscribeRegistro, AreaDelRFC)
        ElRFC = Trim(DesencriptaTELRARA(TipoNacTlac, RFCCifrado))
        EquipoCifrado = DameRegedTELRARA(LaRutaEscribeRegistro, AreaDeEquipo)
        ElEquipo = Trim(DesencriptaTELRARA(TipoNacTlac, EquipoCifrado))

        ' Keys go in the same order as in EncriptadoTOTAL: RFC first, equipment second.
        DesencriptadoTOTAL = UtilerCodEq.DesencriptarEnTELRARA(ElRFC, ElEquipo, Dato)

    End Function

    ''' <summary>
    ''' Uses the same three-argument EncriptarEnTELRARA as EncriptadoTOTAL, but the user's word
    ''' takes the first key slot and the RFC moves to the second slot, where TOTAL puts the
    ''' equipment value. Data encrypted here goes back through DesencriptadoPERSONAL, which fills
    ''' the slots the same way.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Encripta en BASE A UNA PALABRA ESPECIFICA o compuesta SIN ESPACIOS y AL RFC del Suscriptor, convierte a texto simple; los datos, que el usuario NO desee mostrar, pero manteniendo la interactividad con la Celda de origen", _
              HelpTopic:="https://ayuda.hojas-contables.example/encriptado-personal-de-datos.html")> _
    Public Function EncriptadoPERSONAL(<ExcelArgument(Description:="Ingrese la PALABRA DESEADA o el dato contenido en una Celda con REFERENCIA ABSOLUTA de origen, que va a servir como LLAVE para el ENCRIPTADO DEL DATO.")> ByVal PalabraPersonal As String, <ExcelArgument(Description:="Es el dato contenido en la Celda de origen, que VA A SER ENCRIPTADO en BASE a la Palabra Personal y al RFC del Suscriptor, el resultado puede ser desvinculado y/o eliminado")> ByVal Dato As String) As String

        Dim UtilerCodEq As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        Dim ElRFC As String
        Dim RFCCifrado As String

        LaRutaEscribeRegistro = CarpetaBaseLic & SeccionDeLicInstal
        RFCCifrado = DameRegedTELRARA(LaRutaEscribeRegistro, AreaDelRFC)
        ElRFC = Trim(DesencriptaTELRARA(TipoNacTlac, RFCCifrado))

        ' PalabraPersonal is passed as typed, with no Trim here, while the RFC is trimmed.
        ' Decrypting must therefore supply the word with exactly the same characters, spaces
        ' included.
        EncriptadoPERSONAL = UtilerCodEq.EncriptarEnTELRARA(PalabraPersonal, ElRFC, Dato)

    End Function

    ''' <summary>
    ''' Decrypting partner of EncriptadoPERSONAL. It needs the identical personal word, and the RFC
    ''' is read and decoded from the same stored entry.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Desencripta en BASE A UNA PALABRA ESPECIFICA o compuesta SIN ESPACIOS y AL RFC del Suscriptor, mantiene como texto simple; los datos, que el usuario desee mostrar en su estado original, pero manteniendo la interactividad con la Celda de origen", _
              HelpTopic:="https://ayuda.hojas-contables.example/desencriptado-personal-de-datos.html")> _
    Public Function DesencriptadoPERSONAL(<ExcelArgument(Description:="Ingrese la PALABRA ORIGINAL con la que FUE ENCRIPTADO EL DATO o bien SELECIONE el dato ORIGINAL contenido en una Celda con REFERENCIA ABSOLUTA y ÚNICA LLAVE para DESENCRIPTAR el DATO.")> ByVal PalabraPersonal As String, <ExcelArgument(Description:="Es el dato ENCRIPTADO y contenido en la Celda de origen, que va a ser desencriptado en en BASE a la Palabra Personal y al RFC del Suscriptor, el resultado puede ser desvinculado e incluso puede eliminarse")> ByVal Dato As String) As String

        Dim UtilerCodEq As New UtilerCodEqTELRARA.UtilCodEqTELRARA
        Dim ElRFC As String
        Dim RFCCifrado As String

        LaRutaEscribeRegistro = CarpetaBaseLic & SeccionDeLicInstal
        RFCCifrado = DameRegedTELRARA(LaRutaEscribeRegistro, AreaDelRFC)
        ElRFC = Trim(DesencriptaTELRARA(TipoNacTlac, RFCCifrado))

        ' The slot order must match EncriptadoPERSONAL: the word first, then the RFC, then the
        ' data.
        DesencriptadoPERSONAL = UtilerCodEq.DesencriptarEnTELRARA(PalabraPersonal, ElRFC, Dato)

    End Function

    ''' <summary>
    ''' Shows in a cell the decoded equipment and RFC values, the same values that the cipher
    ''' functions use as keys.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Revisa y Muestra los Valores de Identificación del Equipo de Computo autorizado para el uso de Programas REGISTRADOS de AS-FisCalc XL", _
              HelpTopic:="https://ayuda.hojas-contables.example/consultar-la-serie-del-equipo-de-computo.html")> _
    Public Function DameSerieDeEquipo(<ExcelArgument(Description:="No INGRESE NI SEÑALE ninguna Celda como Respuesta, este parámetro es de uso interno en AS-FisCalc XL")> ByVal AVISO As String) As String

        Dim ElEquipo As String
        Dim RFCCifrado As String, EquipoCifrado As String
        Dim ElRFC As String

        LaRutaEscribeRegistro = CarpetaBaseLic & SeccionDeLicInstal

        RFCCifrado = DameRegedTELRARA(LaRutaEscribeRegistro, AreaDelRFC)
        ElRFC = Trim(DesencriptaTELRARA(TipoNacTlac, RFCCifrado))

        EquipoCifrado = DameRegedTELRARA(LaRutaEscribeRegistro, AreaDeEquipo)
        ElEquipo = Trim(DesencriptaTELRARA(TipoNacTlac, EquipoCifrado))

        ' Each value is trimmed before it is joined. For example, an equipment value decoded as
        ' "E7 " and an RFC decoded as " R1" give "LICENCIA: E7, DEL RFC: R1".
        DameSerieDeEquipo = "LICENCIA: " & ElEquipo & ", DEL RFC: " & ElRFC

    End Function

    ''' <summary>
    ''' Works out how many days the license has left: the start date from DameLaFechaMinima plus
    ''' DestinoFinal days gives the expiry date, and the gap from now to that date picks one of
    ''' three outcomes. From 1 to 10 days it shows a warning box, at zero or fewer it takes the
    ''' expired branch, and above 10 it stays silent. Only the non-expired cases go on to build the
    ''' status text.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Category:="TELRARA-Utilerías", _
              Description:="Muestra el estatus de tu Licenciamiento ACTUALIZADO a la Fecha en curso, en acuerdo a la VIGENCIA del Programa y/o Complemento de AS-FisCalc XL", _
              HelpTopic:="https://ayuda.hojas-contables.example/consultar-el-estatus-de-la-licencia.html")> _
    Public Function ElEstatusDeDaldeVan(<ExcelArgument(Description:="No INGRESE NI SEÑALE ninguna Celda como Respuesta, este parámetro es de uso interno en AS-FisCalc XL")> ByVal AVISO As String) As String

        Dim ValorReturnFecha As Date
        Dim ValorReturnDate As Date
        Dim TheStatus As String

        ' LaFechActual is module-level and includes the time of day; it is refreshed here so the
        ' count starts from this call's moment.
        LaFechActual = Date.Now

        ' Both module-level license values are fetched again on each call, so a value stored since
        ' the last recalculation is picked up.
        objLicenciaDestino = DameLlaveFinal()
        objLicenciaRegistrada = DameLlaveActiv()

        ' CType turns the stored value into a whole number of days. A value that is not numeric
        ' throws InvalidCastException, and this function does not catch it.
        DestinoFinal = CType(objLicenciaDestino, Integer)
        ValorReturnFecha = DameLaFechaMinima()
        ValorReturnDate = ValorReturnFecha

        ' The expiry is the start date plus DestinoFinal days. With DestinoFinal = 365 and a start
        ' date 10 days ago, the expiry falls 355 days from now.
        Dim DateExpire As Date = ValorReturnDate.AddDays(DestinoFinal)

        ' The count is positive while the expiry is ahead and drops to zero or below once it is
        ' reached or passed. An expiry 7 days away gives 7, which takes the warning branch; one 3
        ' days past gives -3, which takes the expired branch.
        DiasQueFaltan = DateDiff(DateInterval.Day, LaFechActual, DateExpire)
        DiasQueFaltan = Format(DiasQueFaltan, "000")

        ' The lower bound of 1 leaves 0 to the ElseIf, so the last day counts as expired rather
        ' than as a warning. After the warning box, control falls through and the status text is
        ' still built and returned.
        If DiasQueFaltan >= 1 And DiasQueFaltan <= 10 Then

            MsgBox("El Programa ESTA a punto de VENCER (10 ó Menos días) y..." & vbCrLf & _
                   "Al quedar en CERO días  YA NO será funcional, al igual que tu" & vbCrLf & _
                   "Suscripción Anual, con Productos JRV." & vbCrLf & vbCrLf & _
                   "Gracias por tu Colaboración en este Año, que me contaste" & vbCrLf & _
                   "como Tu Amigo, te sugiero RENOVAR tu Licenciamiento..." & vbCrLf & _
                   "Quedo a tus ordenes, con mi agradecimiento.", vbInformation, "Julián Robles Vega - (AS-FisCalc XL)")

        ElseIf DiasQueFaltan <= 0 Then

            ' Expired branch: after the message box it overwrites a registry value and resets the
            ' file attributes before leaving.
            MsgBox("El Programa YA ESTA VENCIDO y NO es funcional al" & vbCrLf & _
                   "igual que tu Suscripción Anual, con Productos TDI." & vbCrLf & vbCrLf & _
                   "Gracias por tu Colaboración, en este Año que me" & vbCrLf & _
                   "contaste como Tu Amigo: Julián Robles Vega.", vbCritical, "Julián Robles Vega - (AS-FisCalc XL)")

            ' The path is rebuilt before writing, and the fixed value under SerieVerificada
            ' replaces whatever was stored there.
            LaRutaEscribeRegistro = CarpetaBaseLic & SeccionDeLicInstal
            EscribeRegedTELRARA(LaRutaEscribeRegistro, SerieVerificada, "ZXalaaeFCmkBQ6uwmAPnxA==")
            ' Attributes are reset to normal before InstalAtributos runs. RegresaAtributos catches
            ' its own errors, so InstalAtributos is still reached when one of the paths fails.
            RegresaAtributos()
            InstalAtributos()

            ' Jumps past the status text, so the expired case reports only through the message
            ' box.
            GoTo VenceFin
        End If


        ' The version comes from the assembly's own metadata. CStr formats the dates with the
        ' current culture, so the text differs between regional settings.
        TheStatus = String.Format("AS-FisCalc XL - Versión: {0}", My.Application.Info.Version.ToString) & _
                    " - INICIA EL: " & CStr(ValorReturnDate) & ", VENCE AL: " & CStr(DateExpire) & _
                    " LE QUEDAN: " & CStr(DiasQueFaltan) & " DÍAS"

VenceFin:

        ' Both the warning path and the silent path reach here with TheStatus built; the expired
        ' path arrives through the GoTo.
        ElEstatusDeDaldeVan = TheStatus

    End Function

End Module
