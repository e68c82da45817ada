' Worksheet functions that pull single attribute values, element counts and indexed values out of
' CFDI invoice and payroll XML files by way of the MSXML DOM; this import supplies the
' ExcelFunction and ExcelArgument attributes used to register them. Each public function only
' passes its arguments to a private helper. Each helper calls ComprobanteXML to load the file into
' the shared DocumentoXML field, selects nodes along a fixed or caller-built path, and reads one
' attribute by name. The three module fields are shared by all helpers, so each call replaces the
' document and node list left by the previous one, and nothing is cached between calls. Where a
' path matches several elements, the helpers return the attribute of the last one in document
' order.
Imports ExcelDna.Integration  'Requerido para convertir el Addin XLL

''' <summary>
''' The Private functions are not registered with Excel. The Public functions marked with
''' ExcelFunction are the worksheet functions, listed under the "TELRARA-Xml CFDI" category.
''' </summary>
Public Module SerXMLparaCFDI

#Region "Declaraciones para XML"
    ''' <summary>
    ''' Set by ComprobanteXML to a new document on every call. The helpers query it right after that
    ''' call, so it only ever reflects the file named in the current call.
    ''' </summary>
    Private DocumentoXML As MSXML2.DOMDocument
    ''' <summary>
    ''' Holds the result of the latest selectNodes or getElementsByTagName query. Each helper
    ''' overwrites it before reading it, and no helper relies on a value left by an earlier call.
    ''' </summary>
    Private ListaDeNodos As MSXML2.IXMLDOMNodeList
    ''' <summary>
    ''' Serves as the loop variable of every For Each in the helpers. Because it is a module field
    ''' and not a local, each loop writes shared state, and no helper depends on its value before
    ''' its own loop.
    ''' </summary>
    Private Nodo As MSXML2.IXMLDOMNode

    'Metodo para leer el XML del timbre fiscal
    Private Sub ComprobanteXML(ByVal Carpeta As String, ByVal Archivo As String)
        ' A fresh DOMDocument is built per call, so nodes from a file loaded earlier cannot show
        ' up in a later query, even when the new load fails.
        DocumentoXML = New MSXML2.DOMDocument
        ' External definitions the file refers to, such as a DTD or external entities, are not
        ' resolved while parsing. Only the file's own content is read.
        DocumentoXML.resolveExternals = False
        ' The document loads asynchronously by default; load must finish before the queries run.
        DocumentoXML.async = False
        ' Folder and file name are joined with no separator, so Carpeta must end with one:
        ' "C:\CFDI\" and "A1.xml" give "C:\CFDI\A1.xml", while "C:\CFDI" would give
        ' "C:\CFDIA1.xml". The Boolean that load returns is not examined. A file that cannot be
        ' read or parsed leaves an empty document, and the selection that follows then matches no
        ' nodes.
        DocumentoXML.load(Carpeta & Archivo)
    End Sub

#End Region

#Region "SerXMLdeCFDI"

#Region "ExtraerDatosBasePara RecibosXML"

    ''' <summary>
    ''' Reads one attribute of the root cfdi:Comprobante element. For example, Dato "Version"
    ''' returns the text of that element's Version attribute. Dato must name an attribute present on
    ''' the root, and XML attribute names are matched case-sensitively, so "version" and "Version"
    ''' are different requests.
    ''' </summary>
    Private Function XmlCFDiDatosBase(Carpeta As String, Archivo As String, Dato As String) As String
        ' Left unassigned, so it is Nothing, and that is what comes back when the path matches no
        ' element.
        Dim DatoMostrado As String

        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes("/cfdi:Comprobante")

        ' An absolute path to the root element can match at most one node, so this loop runs once,
        ' or not at all when the root has another name.
        For Each Nodo In ListaDeNodos
            DatoMostrado = Nodo.attributes.getNamedItem(Dato).text
        Next

        Return DatoMostrado
    End Function

    ''' <summary>
    ''' Builds an absolute path from up to four element names given by the caller, then reads
    ''' attribute Dato from the element or elements it reaches. This is the only helper whose whole
    ''' path comes from the arguments instead of being fixed in code.
    ''' </summary>
    Private Function XmlCFDiLosDatosGenericos(Carpeta As String, Archivo As String,
                                              IDdelElementoRaiz As String, IDdeLaSeccion1 As String,
                                              IDdeLaSeccion2 As String, IDdeLaSeccion3 As String,
                                              Dato As String) As String
        Dim DatoMostrado As String
        ' The separator goes between names but never after the last one, so the finished path has
        ' no trailing slash unless no name is kept at all.
        Dim Separador As String = "/"
        ' Starts as "/" so every built path is absolute from the document root; the branches below
        ' only append to it.
        Dim RutaDelNodo As String = Separador

        ' A cell holding 0 counts as an empty level, the same as an empty string, so trailing
        ' levels can be left unused by typing 0. Each of the four arguments is normalised this way
        ' before the path is chosen.
        If IDdelElementoRaiz = "0" Then IDdelElementoRaiz = ""
        If IDdeLaSeccion1 = "0" Then IDdeLaSeccion1 = ""
        If IDdeLaSeccion2 = "0" Then IDdeLaSeccion2 = ""
        If IDdeLaSeccion3 = "0" Then IDdeLaSeccion3 = ""

        ' Only the leading run of non-empty names is used, and the first empty level ends the
        ' path. Trace: ("cfdi:Comprobante", "cfdi:Receptor", "0", "0") gives
        ' "/cfdi:Comprobante/cfdi:Receptor". ("cfdi:Comprobante", "0", "cfdi:Emisor", "0") gives
        ' just "/cfdi:Comprobante", because the empty second level stops the chain before the
        ' third. The branches are tested from four names down to one, so the longest complete
        ' prefix wins.
        If IDdelElementoRaiz <> "" And IDdeLaSeccion1 <> "" And IDdeLaSeccion2 <> "" And IDdeLaSeccion3 <> "" Then
            RutaDelNodo = RutaDelNodo & IDdelElementoRaiz & Separador &
                IDdeLaSeccion1 & Separador & IDdeLaSeccion2 & Separador & IDdeLaSeccion3
        ElseIf IDdelElementoRaiz <> "" And IDdeLaSeccion1 <> "" And IDdeLaSeccion2 <> "" Then
            RutaDelNodo = RutaDelNodo & IDdelElementoRaiz & Separador &
                IDdeLaSeccion1 & Separador & IDdeLaSeccion2
        ElseIf IDdelElementoRaiz <> "" And IDdeLaSeccion1 <> "" Then
            RutaDelNodo = RutaDelNodo & IDdelElementoRaiz & Separador & IDdeLaSeccion1
        ElseIf IDdelElementoRaiz <> "" Then
            ' When the root name is empty too, none of the branches runs and the path stays "/".
            RutaDelNodo = RutaDelNodo & IDdelElementoRaiz
        End If

        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes(RutaDelNodo)

        ' Each pass overwrites DatoMostrado. With several matches, the value from the last element
        ' in document order is returned. For example,
        ' "/cfdi:Comprobante/cfdi:Conceptos/cfdi:Concepto" with two concepts returns the attribute
        ' of the second. To reach an earlier element, use XmlCFDiValorDeUnConcepto with an index.
        For Each Nodo In ListaDeNodos
            DatoMostrado = Nodo.attributes.getNamedItem(Dato).text
        Next

        Return DatoMostrado
    End Function

    ''' <summary>
    ''' Same load, select and read sequence as XmlCFDiDatosBase, one level deeper. It reads
    ''' attribute Dato of the cfdi:Receptor element directly under the root, such as Rfc.
    ''' </summary>
    Private Function XmlCFDiDatosReceptor(Carpeta As String, Archivo As String, Dato As String) As String
        Dim DatoMostrado As String
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes("/cfdi:Comprobante/cfdi:Receptor")
        For Each Nodo In ListaDeNodos
            ' Dato must name an attribute that exists on the matched element. Attributes of child
            ' elements of Receptor are not reachable through this helper.
            DatoMostrado = Nodo.attributes.getNamedItem(Dato).text
        Next

        Return DatoMostrado
    End Function

    ''' <summary>
    ''' Reads a summary attribute, such as TotalGravado, from the nomina12:Percepciones element
    ''' inside the payroll complement. An invoice without a payroll complement matches nothing, and
    ''' the helper returns Nothing.
    ''' </summary>
    Private Function XmlCFDiNominaLasPercepciones(Carpeta As String, Archivo As String, Dato As String) As String
        Dim DatoMostrado As String
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes("/cfdi:Comprobante/cfdi:Complemento/nomina12:Nomina/nomina12:Percepciones")
        For Each Nodo In ListaDeNodos
            ' Only attributes of the Percepciones element itself are read. The individual
            ' nomina12:Percepcion children are reached through the indexed helpers further down.
            DatoMostrado = Nodo.attributes.getNamedItem(Dato).text
        Next

        Return DatoMostrado
    End Function

    ''' <summary>
    ''' Mirrors XmlCFDiNominaLasPercepciones with the nomina12:Deducciones element as the last step
    ''' of the path, so Dato names a deductions summary attribute such as TotalOtrasDeducciones.
    ''' </summary>
    Private Function XmlCFDiNominaLasDeducciones(Carpeta As String, Archivo As String, Dato As String) As String
        Dim DatoMostrado As String
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes("/cfdi:Comprobante/cfdi:Complemento/nomina12:Nomina/nomina12:Deducciones")
        For Each Nodo In ListaDeNodos
            DatoMostrado = Nodo.attributes.getNamedItem(Dato).text
        Next

        Return DatoMostrado
    End Function

    ''' <summary>
    ''' Selects only the cfdi:Impuestos element directly under the root. Impuestos elements nested
    ''' inside individual concepts lie on other paths and are never read here.
    ''' </summary>
    Private Function XmlCFDiLosImpuestos(Carpeta As String, Archivo As String, Dato As String) As String
        Dim DatoMostrado As String
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes("/cfdi:Comprobante/cfdi:Impuestos")

        For Each Nodo In ListaDeNodos
            DatoMostrado = Nodo.attributes.getNamedItem(Dato).text
        Next

        Return DatoMostrado
    End Function

    ''' <summary>
    ''' Reads attribute Dato, for example noCertificadoSAT, from the tfd:TimbreFiscalDigital element
    ''' in the complement section. A file that has not yet been stamped has no such element, and the
    ''' result is Nothing.
    ''' </summary>
    Private Function XmlCFDiDatosTimbreFiscal(Carpeta As String, Archivo As String, Dato As String) As String
        Dim DatoMostrado As String
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes("/cfdi:Comprobante/cfdi:Complemento/tfd:TimbreFiscalDigital")

        For Each Nodo In ListaDeNodos
            DatoMostrado = Nodo.attributes.getNamedItem(Dato).text
        Next

        Return DatoMostrado
    End Function
    '
    Private Function XmlCFDiDatosComplemento(Carpeta As String, Archivo As String, Seccion As String, Dato As String) As String
        Dim DatoMostrado As String 'Para generar la ruta y extraer el dato
        ' Seccion is appended verbatim, so it may itself contain slashes to go deeper. For
        ' example, "nomina12:Nomina/nomina12:Receptor" gives
        ' "/cfdi:Comprobante/cfdi:Complemento/nomina12:Nomina/nomina12:Receptor". With Seccion
        ' "tfd:TimbreFiscalDigital", it reaches the same element as XmlCFDiDatosTimbreFiscal.
        Dim RutaDelNodo As String = "/cfdi:Comprobante/cfdi:Complemento/" & Seccion
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes(RutaDelNodo)

        ' As elsewhere, when Seccion names an element that repeats, only the last occurrence
        ' supplies the returned value.
        For Each Nodo In ListaDeNodos
            DatoMostrado = Nodo.attributes.getNamedItem(Dato).text
        Next

        Return DatoMostrado
    End Function

    ''' <summary>
    ''' Reads attribute Dato of the nomina12:Nomina element itself, such as NumDiasPagados. It gives
    ''' the same result as XmlCFDiDatosComplemento with Seccion "nomina12:Nomina".
    ''' </summary>
    Private Function XmlCFDiDatosNomina(Carpeta As String, Archivo As String, Dato As String) As String
        Dim DatoMostrado As String 'Para generar la ruta y extraer el dato
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes("/cfdi:Comprobante/cfdi:Complemento/nomina12:Nomina")

        For Each Nodo In ListaDeNodos
            DatoMostrado = Nodo.attributes.getNamedItem(Dato).text
        Next

        Return DatoMostrado
    End Function

    ''' <summary>
    ''' A payroll may carry several nomina12:OtroPago elements. The loop visits all of them but
    ''' keeps only the last one's value, so earlier entries must be read by index with
    ''' XmlCFDiValorDeUnConcepto.
    ''' </summary>
    Private Function XmlCFDiNominaLosOtrosPagos(Carpeta As String, Archivo As String, Dato As String) As String
        Dim DatoMostrado As String 'Para generar la ruta y extraer el dato
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes("/cfdi:Comprobante/cfdi:Complemento/nomina12:Nomina/nomina12:OtrosPagos/nomina12:OtroPago")

        For Each Nodo In ListaDeNodos
            DatoMostrado = Nodo.attributes.getNamedItem(Dato).text
        Next

        Return DatoMostrado
    End Function

    ''' <summary>
    ''' Takes no attribute name. It always reads SubsidioCausado from nomina12:SubsidioAlEmpleo
    ''' under the OtroPago entries. If more than one OtroPago holds such an element, the value of
    ''' the last is returned as text; the values are not summed.
    ''' </summary>
    Private Function XmlCFDiNominaElSubsidioCausado(Carpeta As String, Archivo As String) As String
        Dim DatoMostrado As String 'Para generar la ruta y extraer el dato
        ' The fixed attribute name replaces the Dato argument the other helpers take, which is why
        ' the matching worksheet function has only two arguments.
        Dim elDato As String = "SubsidioCausado" 'Para indicar el dato que se extraera
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes("/cfdi:Comprobante/cfdi:Complemento/nomina12:Nomina/nomina12:OtrosPagos/nomina12:OtroPago/nomina12:SubsidioAlEmpleo")

        For Each Nodo In ListaDeNodos
            DatoMostrado = Nodo.attributes.getNamedItem(elDato).text
        Next

        Return DatoMostrado
    End Function

#End Region

#Region "Para la Versión 3.3"

    ''' <summary>
    ''' Reads attribute Dato of cfdi:Emisor directly under the root, such as Rfc or Nombre. Child
    ''' elements of Emisor need XmlCFDiDatosFiscalesDeEmisor.
    ''' </summary>
    Private Function XmlCFDiDatosGenEmisor(Carpeta As String, Archivo As String, Dato As String) As String
        Dim DatoMostrado As String
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes("/cfdi:Comprobante/cfdi:Emisor")

        For Each Nodo In ListaDeNodos
            DatoMostrado = Nodo.attributes.getNamedItem(Dato).text
        Next

        Return DatoMostrado
    End Function
    ''' <summary>
    ''' Appends Seccion after "/cfdi:Comprobante/cfdi:Emisor/". For example, "cfdi:DomicilioFiscal"
    ''' gives the same node that XmlCFDiDomicilioDeEmisor reads with its fixed path. As in
    ''' XmlCFDiDatosComplemento, Seccion may contain further slashes.
    ''' </summary>
    Private Function XmlCFDiDatosFiscalesDeEmisor(Carpeta As String, Archivo As String, Seccion As String, Dato As String) As String
        Dim DatoMostrado As String 'Para generar la ruta y extraer el dato
        Dim RutaDelNodo As String = "/cfdi:Comprobante/cfdi:Emisor/" & Seccion
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes(RutaDelNodo)

        For Each Nodo In ListaDeNodos
            DatoMostrado = Nodo.attributes.getNamedItem(Dato).text
        Next

        Return DatoMostrado
    End Function

#End Region

#Region "Contar Registros"

    ''' <summary>
    ''' Counts elements named CampoIndexado anywhere in the document, under any parent, and returns
    ''' the highest zero-based index rather than the count. Five nomina12:Percepcion elements give
    ''' 4, one gives 0, and none gives -1. The Integer is converted to String by the Return.
    ''' </summary>
    Private Function XmlCFDiContarLosIndices(Carpeta As String, Archivo As String, CampoIndexado As String) As String
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        ' Unlike the selectNodes helpers, this search is not tied to a path, so elements of the
        ' same name in different sections are all counted together.
        ListaDeNodos = DocumentoXML.getElementsByTagName(CampoIndexado)
        ' Subtracting one makes the result usable directly as the top value of ElIndice in
        ' XmlCFDiValorDeUnConcepto, whose numbering starts at 0.
        Return ListaDeNodos.length - 1
    End Function

#End Region


#Region "Para la Versión 3.2"
    ''' <summary>
    ''' Reads attribute Dato, such as calle, of cfdi:DomicilioFiscal under cfdi:Emisor. A file
    ''' without that element returns Nothing.
    ''' </summary>
    Private Function XmlCFDiDomicilioDeEmisor(Carpeta As String, Archivo As String, Dato As String) As String
        Dim DatoMostrado As String
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes("/cfdi:Comprobante/cfdi:Emisor/cfdi:DomicilioFiscal")

        For Each Nodo In ListaDeNodos
            DatoMostrado = Nodo.attributes.getNamedItem(Dato).text
        Next

        Return DatoMostrado
    End Function

    ''' <summary>
    ''' The attribute name is fixed to Regimen on cfdi:RegimenFiscal under cfdi:Emisor. When the
    ''' issuer lists more than one RegimenFiscal element, only the last one's value comes back.
    ''' </summary>
    Private Function XmlCFDiRegimenFiscalEmisor(Carpeta As String, Archivo As String) As String
        Dim DatoMostrado As String
        ' This fixed name replaces the usual Dato argument, so the worksheet function
        ' XmlRegimenFiscalDelEmisor takes only the folder and the file name.
        Dim Dato As String = "Regimen"
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes("/cfdi:Comprobante/cfdi:Emisor/cfdi:RegimenFiscal")

        For Each Nodo In ListaDeNodos
            DatoMostrado = Nodo.attributes.getNamedItem(Dato).text
        Next

        Return DatoMostrado
    End Function

    ''' <summary>
    ''' Reads attribute Dato of cfdi:Domicilio under cfdi:Receptor. The element name differs from
    ''' the issuer's DomicilioFiscal, so the two address helpers are not interchangeable.
    ''' </summary>
    Private Function XmlCFDiDomicilioDeReceptor(Carpeta As String, Archivo As String, Dato As String) As String
        Dim DatoMostrado As String
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)

        'Colocamos en Modo lista la captura de datos
        ListaDeNodos = DocumentoXML.selectNodes("/cfdi:Comprobante/cfdi:Receptor/cfdi:Domicilio")

        For Each Nodo In ListaDeNodos
            DatoMostrado = Nodo.attributes.getNamedItem(Dato).text
        Next

        Return DatoMostrado
    End Function
#End Region

#Region "XML para la cuenta de conceptos"
    ''' <summary>
    ''' Returns how many attributes the first element named ConceptoIndexado carries. For example, a
    ''' nomina12:Percepcion with TipoPercepcion, Clave, Concepto, ImporteGravado and ImporteExento
    ''' gives 5. Other elements with the same name are not inspected, so one with more or fewer
    ''' attributes later in the file does not change the result.
    ''' </summary>
    Private Function XmlCFDiContarLosConceptos(Carpeta As String, Archivo As String, ConceptoIndexado As String) As String
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)
        ' Index 0 picks the first match in document order. It is the only element whose attributes
        ' are counted.
        Dim ElIndice As Integer = 0

        ListaDeNodos = DocumentoXML.getElementsByTagName(ConceptoIndexado)

        ' At least one element with that name must exist, since item returns Nothing when the list
        ' is empty. The count is returned as text through the String return type.
        Return ListaDeNodos.item(ElIndice).attributes.length

    End Function

    ''' <summary>
    ''' Reads attribute ElConcepto from the element at zero-based position ElIndice among all
    ''' elements named ConceptoIndexado, in document order. Valid indexes run from 0 to the value
    ''' XmlCFDiContarLosIndices returns for the same name. For example, with three
    ''' nomina12:Percepcion elements, ElIndice 2 reads the third and 3 is past the end.
    ''' </summary>
    Private Function XmlCFDiValorDeUnConcepto(Carpeta As String, Archivo As String,
                                              ConceptoIndexado As String, ElIndice As Integer, ElConcepto As String) As String
        Dim DatoMostrado As String
        'Cargamos el Comprobante
        ComprobanteXML(Carpeta, Archivo)
        ' The list spans the whole document, so same-named elements under different parents share
        ' one numbering sequence.
        ListaDeNodos = DocumentoXML.getElementsByTagName(ConceptoIndexado)
        ' Both the position and the attribute must exist. item yields Nothing past the last
        ' element, and getNamedItem finds only an exact, case-sensitive attribute name.
        DatoMostrado = ListaDeNodos.item(ElIndice).attributes.getNamedItem(ElConcepto).text

        Return DatoMostrado
    End Function
#End Region

#End Region

#Region "--------FUNCIONES DE DATOS PARA CFDI PARA EXCEL----------"

    '####################### DATOS GENERICOS    #######################
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el valor cualquier DATO (Campo) ÚNICO (No indexado) y NO REPETIDO dentro del Comprobante """ & "CFDI""," &
        " que se FORME en modo GENÉRICO de CUALQUIER SECCIÓN y/o SubSección de los DATOS." &
        " Con los Simbolos: &" & """/""& con """ & "Comillas" & """ puedes enlazar VARIAS SubSecciones",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-genericos-de-un-cfdi.html")>
    Public Function XmlDatosGenericos(<ExcelArgument(Description:="Ingresa la Ruta o Carpeta donde están los " &
                                         "Comprobantes Fiscales, a los que se extraerán los datos")>
                                      ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                         "Archivo XML o CFDI especifico; del que, deseas obtener los " &
                                         "datos NO INDEXADOS")>
                                      ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el Nombre de " &
                                         "la Sección BASE PRINCIPAL o RAÍZ del Documento XML o CFDI especifico; del que, " &
                                         "deseas obtener los datos NO INDEXADOS")>
                                      ByVal IDdelElementoRaiz As String, <ExcelArgument(Description:="Ingresa el Nombre de " &
                                         "la APERTURA de la PRIMER Sección o generación primaria del Documento XML o CFDI especifico; del que, " &
                                         "deseas obtener los datos NO INDEXADOS")>
                                      ByVal IDdeLaSeccion1 As String, <ExcelArgument(Description:="Ingresa el Nombre de " &
                                         "la APERTURA de la SEGUNDA Sección, SubSección o generación secundaria del Archivo XML o CFDI especifico; del que, " &
                                         "deseas obtener los datos NO INDEXADOS")>
                                      ByVal IDdeLaSeccion2 As String, <ExcelArgument(Description:="Ingresa el Nombre de " &
                                         "la APERTURA de la TERCERA Sección, SubSección, SubSubSección o generación FINAL del Archivo XML o CFDI especifico; del que, " &
                                         "deseas obtener los datos NO INDEXADOS")>
                                      ByVal IDdeLaSeccion3 As String, <ExcelArgument(Description:="Ingresa el Nombre del DATO o CAMPO que en el CFDI " &
                                         "está registrado como parte de TODA la FORMACIÓN genérica del COMPROBANTE, " &
                                         "del que se extraerá el Valor deseado, por Ejemplo " + Chr(34) & "Version" + Chr(34))>
                                      ByVal Dato As String) As String
        ' Passes all seven arguments unchanged. A 0 or an empty cell in the four name arguments is
        ' handled in the helper, which keeps only the leading names as path levels.
        Return XmlCFDiLosDatosGenericos(Carpeta, Archivo, IDdelElementoRaiz, IDdeLaSeccion1,
                                        IDdeLaSeccion2, IDdeLaSeccion3, Dato)
    End Function
    '####################### DATOS GENERALES    #######################
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el valor de cualquier DATO (Campo) o REGISTRO UNICO (No indexado) dentro del Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & "," &
        " que NO este REPETIDO y forme parte de la Sección: DATOS BASE del CFDI, son datos de IDENTIFICACIÓN del CFDI como COMPROBANTE FISCAL.",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-base-de-identificacion-cfdi.html")>
    Public Function XmlDatosBaseCFDI(<ExcelArgument(Description:="Ingresa la Ruta o Carpeta donde están los " &
                                         "Comprobantes Fiscales, a los que se extraerán los datos")>
                                     ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                         "Archivo XML o CFDI especifico; del que, deseas obtener los " &
                                         "datos NO INDEXADOS")>
                                     ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                         "del DATO o CAMPO que en el CFDI " &
                                         "está registrado como parte de la IDENTIFICACIÓN BASE del COMPROBANTE, " &
                                         "del que se extraerá el Valor deseado, por Ejemplo " + Chr(34) & "Version" + Chr(34))>
                                     ByVal Dato As String) As String
        ' Passes straight through, so each recalculation of a cell using this function reloads the
        ' file from disk.
        Return XmlCFDiDatosBase(Carpeta, Archivo, Dato)
    End Function
    '
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el valor de cualquier DATO (Campo) o REGISTRO UNICO (No indexado) dentro del Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & "," &
        " que NO este REPETIDO y forme parte de la Sección: EMISOR del CFDI, son los datos GENERALES de IDENTIFICACIÓN del Emisor del CFDI",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-cfdi-xml-del-emisor.html")>
    Public Function XmlDatosGenDelEmisor(<ExcelArgument(Description:="Ingresa la Ruta o Carpeta donde están los " &
                                 "Comprobantes Fiscales, a los que se extraerán los datos")>
                                         ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                 "Archivo XML o CFDI especifico; del que, deseas obtener los " &
                                 "datos NO INDEXADOS")>
                                         ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                 "del DATO o CAMPO que en el CFDI " &
                                 "está registrado como parte de la IDENTIFICACIÓN del EMISOR, " &
                                 "del que se extraerá el Valor deseado, por Ejemplo " + Chr(34) & "Nombre o nombre" + Chr(34))>
                                         ByVal Dato As String) As String
        ' Reads only attributes of cfdi:Emisor itself; its child elements are reached through
        ' XmlDatosFiscalesDelEmisor.
        Return XmlCFDiDatosGenEmisor(Carpeta, Archivo, Dato)
    End Function
    '
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el valor de cualquier DATO (Campo) o REGISTRO UNICO (No indexado) dentro del Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) &
        " Versión ACTUAL, que NO este REPETIDO y forme parte de la Sección: RECEPTOR del CFDI, son datos de IDENTIFICACIÓN del Receptor del CFDI",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-cfdi-xml-del-receptor.html")>
    Public Function XmlDatosDelReceptor(<ExcelArgument(Description:="Ingresa la Ruta donde están los " &
                                     "Comprobantes Fiscales, a los que se extraerán los datos")>
                                        ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                     "Archivo XML especifico; del que, deseas obtener los " &
                                     "datos NO INDEXADOS")>
                                        ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                     "del DATO o CAMPO que en el CFDI " &
                                     "está registrado como parte de la IDENTIFICACIÓN del RECEPTOR, " &
                                     "del que se extraerá el Valor deseado, por Ejemplo " + Chr(34) & "Rfc o rfc" + Chr(34))>
                                        ByVal Dato As String) As String
        ' Delegates to the Receptor helper, which returns Nothing when the file has no
        ' cfdi:Receptor under the root.
        Return XmlCFDiDatosReceptor(Carpeta, Archivo, Dato)
    End Function
    '####################### DATOS NOMINA PERCEPCIONES    #######################
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el valor de cualquier DATO (Campo) o REGISTRO UNICO (No indexado) dentro del Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & "," &
        " que NO este REPETIDO y que forme parte de la Sección PERCEPCIONES, son los datos de RESUMEN del CFDI",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-cfdi-xml-de-la-nomina-percepciones.html")>
    Public Function XmlNominaPercepciones(<ExcelArgument(Description:="Ingresa la Ruta donde están los " &
                                           "Comprobantes Fiscales, a los que se extraerán los datos")>
                                           ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                           "Archivo XML especifico; del que, deseas obtener los " &
                                           "datos NO INDEXADOS")>
                                           ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                           "del DATO o CAMPO que en el CFDI " &
                                           "está registrado como parte de las PERCEPCIONES del COMPROBANTE, " &
                                           "del que se extraerá el Valor deseado, por Ejemplo " + Chr(34) &
                                           "TotalGravado" + Chr(34))>
                                           ByVal Dato As String) As String
        ' Delegates to the helper that reads the nomina12:Percepciones summary element, not the
        ' individual Percepcion entries.
        Return XmlCFDiNominaLasPercepciones(Carpeta, Archivo, Dato)
    End Function
    '####################### DATOS NOMINA DEDUCCIONES    #######################
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el valor de cualquier DATO (Campo) o REGISTRO UNICO (No indexado) dentro del Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & "," &
        " que NO este REPETIDO y que forme parte de la Sección DEDUCCIONES, son los datos de RESUMEN del CFDI",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-cfdi-xml-de-la-nomina-deducciones.html")>
    Public Function XmlNominaDeducciones(<ExcelArgument(Description:="Ingresa la Ruta donde están los " &
                                           "Comprobantes Fiscales, a los que se extraerán los datos")>
                                         ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                           "Archivo XML especifico; del que, deseas obtener los " &
                                           "datos NO INDEXADOS")>
                                         ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                           "del DATO o CAMPO que en el CFDI " &
                                           "está registrado como parte de las PERCEPCIONES del COMPROBANTE, " &
                                           "del que se extraerá el Valor deseado, por Ejemplo " + Chr(34) &
                                           "TotalOtrasDeducciones" + Chr(34))>
                                         ByVal Dato As String) As String
        ' The helper's path ends at nomina12:Deducciones, so Dato must be an attribute of that
        ' summary element.
        Return XmlCFDiNominaLasDeducciones(Carpeta, Archivo, Dato)
    End Function
    '###############################################################################
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el valor de el DATO (Campo) o REGISTRO UNICO (No indexado) dentro del Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & "," &
        " que forme parte de la Sección: Impuestos; Impuestos trasladados TOTALES, son los datos Acumulados del CFDI",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-cfdi-xml-de-impuestos.html")>
    Public Function XmlImpuestos(<ExcelArgument(Description:="Ingresa la Ruta donde están los " &
                                           "Comprobantes Fiscales, a los que se extraerán los datos")>
                                       ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                           "Archivo XML especifico; del que, deseas obtener los " &
                                           "datos NO INDEXADOS")>
                                       ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                           "del DATO o CAMPO que en el CFDI " &
                                           "está registrado como parte de los IMPUESTOS TRASLADADOS, " &
                                           "del que se extraerá el Valor deseado, por Ejemplo " + Chr(34) &
                                           "TotalImpuestosTrasladados" + Chr(34))>
                                       ByVal Dato As String) As String
        ' Returns a value only from the root-level cfdi:Impuestos element; per-concept taxes are
        ' outside its path.
        Return XmlCFDiLosImpuestos(Carpeta, Archivo, Dato)
    End Function

    '
    '################### EXTRAER DATOS DEL TIMBRE FISCAL DIGITAL
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el valor de cualquier DATO (Campo) o REGISTRO UNICO (No indexado) dentro del Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & "," &
        " que forme parte de la Sección: Timbre Fiscal Digital, son los datos de CERTIFICACIÓN del Recibo de pago",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-cfdi-xml-del-timbre-fiscal.html")>
    Public Function XmlDatosDelTimbreFiscal(<ExcelArgument(Description:="Ingresa la Ruta donde están los " &
                                           "Comprobantes Fiscales, a los que se extraerán los datos")>
                                      ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                           "Archivo XML especifico; del que, deseas obtener los " &
                                           "datos NO INDEXADOS")>
                                      ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                           "del DATO o CAMPO que en el CFDI " &
                                           "está registrado como parte del TIMBRE FISCAL DIGITAL, " &
                                           "del que se extraerá el Valor deseado, por Ejemplo " + Chr(34) &
                                           "noCertificadoSAT" + Chr(34))>
                                      ByVal Dato As String) As String
        ' The helper reads the digital stamp element in the complement section, so unstamped files
        ' return Nothing.
        Return XmlCFDiDatosTimbreFiscal(Carpeta, Archivo, Dato)
    End Function

    '################### EXTRAER DATOS DEL COMPLEMENTO    ########################
    '################### Podemos colocar cualquier sección del complemento (regularmente la primer seccion del complemento)
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el valor de cualquier DATO (Campo) o REGISTRO UNICO (No indexado) dentro del Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & "," &
        " que forme parte de la Sección: Complemento, son los datos especificos e integrados al Recibo o Factura de pago",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-del-complemento-de-un-cfdi.html")>
    Public Function XmlDatosDelComplemento(<ExcelArgument(Description:="Ingresa la Ruta donde están los " &
                                           "Comprobantes Fiscales, a los que se extraerán los datos")>
                                           ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                           "Archivo XML especifico; del que, deseas obtener los " &
                                           "datos NO INDEXADOS")>
                                           ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                           "de la SECCIÓN (seccion:TipoDeComplemento) que en el CFDI, se registra " &
                                           "como NO INDEXADO del que se EXTRAERAN los Datos, " &
                                           "por Ejemplo " + Chr(34) & "nomina12:Nomina" + Chr(34))>
                                           ByVal Seccion As String, <ExcelArgument(Description:="NOMBRE " &
                                           "del DATO o CAMPO que en el CFDI " &
                                           "está registrado como parte de la SECCION SOLICITADA dentro del " &
                                           "COMPLEMENTO FISCAL DIGITAL, " &
                                           "del que se extraerá el Valor deseado, por Ejemplo " + Chr(34) &
                                           "Version" + Chr(34))>
                                           ByVal Dato As String) As String
        ' Seccion is used verbatim as the tail of the path after cfdi:Complemento/, so it may name
        ' a deeper element with embedded slashes.
        Return XmlCFDiDatosComplemento(Carpeta, Archivo, Seccion, Dato)
    End Function

    '####################### Comprobante de pago LA NOMINA   ########################
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el valor de cualquier DATO (Campo) o REGISTRO UNICO (No indexado) dentro del Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & "," &
        " que forme parte de la Sección: NOMINA de la Versión VIGENTE, son LOS DATOS BÁSICOS de la Nómina, valores TOTALES del Recibo de pago, etc.",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-cfdi-xml-de-la-nomina.html")>
    Public Function XmlDatosDeLaNomina(<ExcelArgument(Description:="Ingresa la Ruta donde están los " &
                                           "Comprobantes Fiscales, a los que se extraerán los datos")>
                                       ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                           "Archivo XML especifico; del que, deseas obtener los " &
                                           "datos NO INDEXADOS")>
                                       ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                           "del DATO o CAMPO que en el CFDI " &
                                           "está registrado como parte de los DATOS DE LA NÓMINA, " &
                                           "del que se extraerá el Valor deseado, por Ejemplo " + Chr(34) &
                                           "NumDiasPagados" + Chr(34))>
                                       ByVal Dato As String) As String
        ' Reads only attributes of the nomina12:Nomina element; its child sections have their own
        ' functions or can be reached through XmlDatosDelComplemento.
        Return XmlCFDiDatosNomina(Carpeta, Archivo, Dato)
    End Function

    ''' <summary>
    ''' Registers a function that returns Dato from the last nomina12:OtroPago only; several
    ''' OtroPago entries need the indexed functions below.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el valor de cualquier DATO (Campo) o REGISTRO UNICO (No indexado) dentro del Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & "," &
        " que forme parte de la Sección: " & Chr(34) & "Nomina Otros Pagos" & Chr(34) & "," &
        " son los datos del Subsidio para el Empleo APLICADOS",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-cfdi-xml-de-la-nomina-otros-pagos.html")>
    Public Function XmlNominaOtrosPagos(<ExcelArgument(Description:="Ingresa la Ruta donde están los " &
                                           "Comprobantes Fiscales, a los que se extraerán los datos")>
                                         ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                           "Archivo XML especifico; del que, deseas obtener los " &
                                           "datos NO INDEXADOS")>
                                         ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                           "del DATO o CAMPO que en el CFDI " &
                                           "está registrado como parte de OTROS pagos de la NOMINA, " &
                                           "del que se extraerá el Valor deseado, por Ejemplo " + Chr(34) &
                                           "TipoOtroPago" + Chr(34))>
                                         ByVal Dato As String) As String
        ' One call reads one attribute, so reading several fields of the same entry takes one call
        ' each, and each call loads the file again.
        Return XmlCFDiNominaLosOtrosPagos(Carpeta, Archivo, Dato)
    End Function

    ''' <summary>
    ''' Registers a two-argument function: the attribute name SubsidioCausado is fixed inside the
    ''' helper, so Excel shows no Dato argument.
    ''' </summary>
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el importe del Subsidio para el Empleo CAUSADO o REGISTRADO dentro del Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & "," &
        " que forme parte de la Sección: " & Chr(34) & "nomina12:SubsidioAlEmpleo" & Chr(34) & "," &
        " es el dato o IMPORTE del Subsidio para el Empleo TOTAL",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-cfdi-xml-de-la-nomina-subsidio-pe.html")>
    Public Function XmlNominaSubsidioCausado(<ExcelArgument(Description:="Ingresa la Ruta donde están los " &
                                             "Comprobantes Fiscales, a los que se extraerán los datos")>
                                             ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                             "Archivo XML especifico; del que, deseas obtener los " &
                                             "datos NO INDEXADOS")>
                                             ByVal Archivo As String) As String
        ' The value comes from the last SubsidioAlEmpleo found under the OtroPago entries,
        ' returned as the attribute's text.
        Return XmlCFDiNominaElSubsidioCausado(Carpeta, Archivo)
    End Function

    '#################################### TABLA DE DATOS FISCALES DE EMISOR   ################################	

    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el valor de cualquier DATO (Campo) o REGISTRO UNICO (No indexado) dentro " &
        "del Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & " Versión ACTUAL, que forme parte de la Sección de: " &
        "Datos FISCALES del Emisor que hace el Comprobantes Digital, para la Versión VIGENTE",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-cfdi-xml-del-emisor.html")>
    Public Function XmlDatosFiscalesDelEmisor(<ExcelArgument(Description:="Ingresa la Ruta donde están los " &
                                           "Comprobantes Fiscales, a los que se extraerán los datos")>
                                              ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                           "Archivo XML especifico; del que, deseas obtener los " &
                                           "datos NO INDEXADOS")>
                                              ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                           "de la SECCIÓN (seccion:Emisor) que en el CFDI, se registra " &
                                           "como NO INDEXADO del que se EXTRAERAN los Datos, " &
                                           "por Ejemplo " + Chr(34) & "cfdi:DomicilioFiscal" + Chr(34))>
                                              ByVal Seccion As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                           "del DATO o CAMPO que en el CFDI " &
                                           "está registrado como parte de los DATOS FISCALES del EMISOR, " &
                                           "del que se extraerá el Valor deseado, por Ejemplo " + Chr(34) &
                                           "codigoPostal" + Chr(34))>
                                              ByVal Dato As String) As String
        ' Seccion names a child of cfdi:Emisor; for example "cfdi:DomicilioFiscal" with Dato
        ' "codigoPostal" reads that attribute of the issuer's fiscal address.
        Return XmlCFDiDatosFiscalesDeEmisor(Carpeta, Archivo, Seccion, Dato)
    End Function
    '
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el valor de el DATO (Campo) o REGISTRO ÚNICO (No indexado) dentro del" &
        " Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & " Versión 3.2, que forme parte de la Sección:" &
        " Regimen Fiscal, del Emisor que genero el Comprobante Fiscal",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-cfdi-xml-regimen-fiscal-del-emisor.html")>
    Public Function XmlRegimenFiscalDelEmisor(<ExcelArgument(Description:="Ingresa la Ruta donde están los " &
                                           "Comprobantes Fiscales, a los que se extraerán los datos")>
                                              ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                           "Archivo XML especifico; del que, deseas obtener los " &
                                           "datos NO INDEXADOS")>
                                              ByVal Archivo As String) As String
        ' The attribute read is always Regimen on cfdi:RegimenFiscal, which is why only folder and
        ' file are asked for.
        Return XmlCFDiRegimenFiscalEmisor(Carpeta, Archivo)
    End Function
    '
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el valor de el DATO (Campo) o REGISTRO ÚNICO (No indexado) dentro del " &
        "Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & " Versión 3.2, que forme parte de la Sección: " &
        "Domicilio, del Emisor que genero el Comprobante Fiscal",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-cfdi-xml-domicilio-fiscal-del-emisor.html")>
    Public Function XmlDomicilioDelEmisor(<ExcelArgument(Description:="Ingresa la Ruta donde están los " &
                                           "Comprobantes Fiscales, a los que se extraerán los datos")>
                                              ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                           "Archivo XML especifico; del que, deseas obtener los " &
                                           "datos NO INDEXADOS")>
                                              ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                           "del DATO o CAMPO que en el CFDI " &
                                           "está registrado como parte del DOMICILIO del EMISOR, " &
                                           "del que se extraerá el Valor deseado, por Ejemplo " + Chr(34) &
                                           "calle" + Chr(34))>
                                              ByVal Dato As String) As String
        ' Fixed path to cfdi:DomicilioFiscal under cfdi:Emisor; the same value is reachable
        ' through XmlDatosFiscalesDelEmisor with that Seccion.
        Return XmlCFDiDomicilioDeEmisor(Carpeta, Archivo, Dato)
    End Function
    '
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Extrae el valor de cualquier DATO (Campo) o REGISTRO UNICO (No indexado) dentro " &
        "del Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & " Versión 3.2, que forme parte de la Sección: " &
        "Domicilio, del Receptor que recibió el pago",
        HelpTopic:="https://ayuda-xml.example/extraer-datos-cfdi-xml-domicilio-del-receptor.html")>
    Public Function XmlDomicilioDelReceptor(<ExcelArgument(Description:="Ingresa la Ruta donde están los " &
                                           "Comprobantes Fiscales, a los que se extraerán los datos")>
                                              ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                           "Archivo XML especifico; del que, deseas obtener los " &
                                           "datos NO INDEXADOS")>
                                              ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                           "del DATO o CAMPO que en el CFDI " &
                                           "está registrado como parte del DOMICILIO del RECEPTOR, " &
                                           "del que se extraerá el Valor deseado, por Ejemplo " + Chr(34) &
                                           "calle" + Chr(34))>
                                              ByVal Dato As String) As String
        ' Fixed path to cfdi:Domicilio under cfdi:Receptor; Dato such as calle must match the
        ' attribute name exactly.
        Return XmlCFDiDomicilioDeReceptor(Carpeta, Archivo, Dato)
    End Function

    '#################################	CONTAR PARTIDAS O CONCEPTOS EXISTENTES EN XML	########################	
    '#############################CONTAR LOS INDICES
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Cuenta el Número de INDICES (las PARTIDAS); dentro de una " &
        "SECCIÓN INDEXADA en el Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & "," &
        " iniciando en el Número: 0, por Ejemplo: Si el Archivo XML tiene " &
        "CINCO PARTIDAS, el Resultado debe ser: " & Chr(34) & "4" & Chr(34) & " y la PRIMER Partida es el Índice: " &
        Chr(34) & "0" & Chr(34),
        HelpTopic:="https://ayuda-xml.example/contar-indices-del-cfdi-xml.html")>
    Public Function XmlContarIndices(<ExcelArgument(Description:="Ingresa la Ruta donde están los " &
                                           "Comprobantes Fiscales, a los que se extraerán los datos")>
                                     ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                           "Archivo XML especifico; del que, deseas obtener el NUMERO de datos " &
                                           "INDEXADOS o PARTIDAS DEL CFDI")>
                                     ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                           "del Campo o SECCIÓN (seccion:NombreIndexado) que en el CFDI, se registra " &
                                           "en MODO INDEXADO (en Partidas) del que se CONTARAN los índices, " &
                                           "por Ejemplo " + Chr(34) & "nomina12:Percepcion" + Chr(34))>
                                     ByVal CampoIndexado As String) As String
        ' The example in the description, five entries giving 4, follows from the length minus one
        ' in the helper, and a name that matches nothing gives -1.
        Return XmlCFDiContarLosIndices(Carpeta, Archivo, CampoIndexado)
    End Function


    '##############################CONTAR LOS CONCEPTOS
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Cuenta el Número de CONCEPTOS (Rotulos de los CAMPOS); dentro de un " &
        "REGISTRO INDEXADO en el Comprobante Fiscal " & Chr(34) & "CFDI" & Chr(34) & "," &
        " iniciando desde el Número: 1, por Ejemplo: Si el Archivo XML tiene " &
        "CINCO CAMPOS por CADA partida, el Valor o Resultado a obtener es: 5",
        HelpTopic:="https://ayuda-xml.example/contar-conceptos-del-cfdi-xml.html")>
    Public Function XmlContarConceptos(<ExcelArgument(Description:="Ingresa la Ruta donde están los " &
                                           "Comprobantes Fiscales, a los que se extraerán los datos")>
                                       ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                           "Archivo XML especifico; del que, deseas obtener el NUMERO " &
                                           "de CAMPOS INDEXADOS (dentro de las Partidas) de UNA SECCIÓN EN EL CFDI")>
                                       ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                           "del Concepto o SECCIÓN (seccion:NombreIndexado) del que, en el CFDI, " &
                                           "necesitas CONTAR los CAMPOS (en ESA sección) como ROTULOS para las Columnas, " &
                                           "por Ejemplo " + Chr(34) & "nomina:Percepcion" + Chr(34))>
                                       ByVal ConceptoIndexado As String) As String
        ' Unlike XmlContarIndices, the result is a plain count of the first match's attributes, so
        ' five fields give 5, not 4.
        Return XmlCFDiContarLosConceptos(Carpeta, Archivo, ConceptoIndexado)
    End Function

    '########### Extraer el valor de los campos indexados
    '############################ EL VALOR DEL CONCEPTO PARA EL COMPROBANTE INDEXADO
    <ExcelFunction(Category:="TELRARA-Xml CFDI",
        Description:="Busca el VALOR del CAMPO o índice solicitado; dentro de UN " &
        "REGISTRO INDEXADO en el Comprobante Fiscal Digital " & Chr(34) & "CFDI" & Chr(34) & "," &
        " iniciando desde el Índice: 0, por Ejemplo: Si el Archivo XML tiene " &
        "CINCO partidas, los índices a buscar son del 0 al 4",
        HelpTopic:="https://ayuda-xml.example/extraer-el-valor-de-campos-indice-desde-el-cfdi-xml.html")>
    Public Function XmlValorDelConcepto(<ExcelArgument(Description:="Ingresa la Ruta o Carpeta donde están los " &
                                           "Comprobantes Fiscales, a los que se extraerán los datos")>
                                        ByVal Carpeta As String, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                           "Archivo XML especifico; del que, deseas obtener los " &
                                           "VALORES DE CAMPO " &
                                           "con datos INDEXADOS de UNA SECCIÓN EN EL CFDI")>
                                        ByVal Archivo As String, <ExcelArgument(Description:="Ingresa el NOMBRE " &
                                           "del Concepto o SECCIÓN (seccion:NombreIndexado) del que, en el CFDI, " &
                                           "en MODO INDEXADO (en Partidas) deseas extraer los datos, por Ejemplo " +
                                           Chr(34) & "nomina:Percepcion" + Chr(34))>
                                        ByVal ConceptoIndexado As String, <ExcelArgument(Description:="Ingresa el NUMERO " &
                                           "del INDICE (Partida) deseado, dentro del Archivo XML especifico; " &
                                           "del que, deseas obtener el VALOR por Ejemplo: Si se trata de la PRIMER " &
                                           "Partida el Número del Índice es: " + Chr(34) & "0" + Chr(34))>
                                        ByVal ElIndice As Integer, <ExcelArgument(Description:="Ingresa el Nombre del " &
                                           "CAMPO indexado dentro de la SECCIÓN del Archivo XML especifico; " &
                                           "del que, deseas obtener el VALOR por Ejemplo: " +
                                           Chr(34) & "ImporteGravado" + Chr(34))>
                                        ByVal ElConcepto As String) As String
        ' ElIndice arrives as an Integer and is zero-based. Together with XmlContarIndices for the
        ' top index and XmlContarConceptos for the number of fields, it lets a sheet walk every
        ' entry of a repeated section.
        Return XmlCFDiValorDeUnConcepto(Carpeta, Archivo, ConceptoIndexado, ElIndice, ElConcepto)
    End Function
#End Region

End Module
