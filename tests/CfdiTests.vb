Imports System.IO
Imports DaldeVan

''' <summary>
''' The CFDI functions as the host calls them, on the example's payroll receipt (CFDI 4.0, copied
''' beside the tests); the sections that only version 3.2 has, on a small 3.2 receipt written here.
''' </summary>
Public Class CfdiTests

    ''' <summary>
    ''' The functions join folder and file name as they are, so the folder ends with its separator.
    ''' </summary>
    Private ReadOnly Carpeta As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
    Private Const Recibo As String = "ReciboNomina.xml"

    <Fact>
    Public Sub LeeLosDatosDeUnReciboDeNomina()
        Assert.Equal("4.0", XmlDatosBaseCFDI(Carpeta, Recibo, "Version"))
        Assert.Equal("GOMA800101MDFMRN09", XmlDatosGenericos(Carpeta, Recibo, "cfdi:Comprobante", "cfdi:Complemento",
                                                             "nomina12:Nomina", "nomina12:Receptor", "Curp"))
        Assert.Equal("CMS110315AB2", XmlDatosGenDelEmisor(Carpeta, Recibo, "Rfc"))
        Assert.Equal("CN01", XmlDatosDelReceptor(Carpeta, Recibo, "UsoCFDI"))
        Assert.Equal("15.000", XmlDatosDeLaNomina(Carpeta, Recibo, "NumDiasPagados"))
        Assert.Equal("4100.00", XmlNominaPercepciones(Carpeta, Recibo, "TotalGravado"))
        Assert.Equal("180.20", XmlNominaDeducciones(Carpeta, Recibo, "TotalImpuestosRetenidos"))
        Assert.Equal("002", XmlNominaOtrosPagos(Carpeta, Recibo, "TipoOtroPago"))
        Assert.Equal("107.40", XmlNominaSubsidioCausado(Carpeta, Recibo))
        Assert.Equal("Y5412345101", XmlDatosDelComplemento(Carpeta, Recibo, "nomina12:Nomina/nomina12:Emisor", "RegistroPatronal"))
        ' The stamp declares its tfd: prefix on itself, not on the root.
        Assert.Equal("5E2D6A1B-7C3F-4A8E-9B10-2F6C8D4E1A37", XmlDatosDelTimbreFiscal(Carpeta, Recibo, "UUID"))
    End Sub

    <Fact>
    Public Sub CuentaYLeeLasPartidas()
        ' The last index, not the count: two deductions give 1, none gives -1.
        Assert.Equal("1", XmlContarIndices(Carpeta, Recibo, "nomina12:Deduccion"))
        Assert.Equal("-1", XmlContarIndices(Carpeta, Recibo, "nomina12:Incapacidad"))
        Assert.Equal("5", XmlContarConceptos(Carpeta, Recibo, "nomina12:Percepcion"))
        Assert.Equal("100.00", XmlValorDelConcepto(Carpeta, Recibo, "nomina12:Percepcion", 1, "ImporteExento"))
    End Sub

    <Fact>
    Public Sub LeeLasSeccionesDeLaVersion32()
        Dim Recibo32 = <cfdi:Comprobante xmlns:cfdi="http://www.sat.gob.mx/cfd/3" version="3.2">
                           <cfdi:Emisor rfc="CMS110315AB2">
                               <cfdi:DomicilioFiscal calle="AV. DEL SUR" codigoPostal="06700"/>
                               <cfdi:RegimenFiscal Regimen="GENERAL DE LEY"/>
                           </cfdi:Emisor>
                           <cfdi:Receptor rfc="GOMA800101AB1"><cfdi:Domicilio calle="NORTE 5"/></cfdi:Receptor>
                           <cfdi:Impuestos totalImpuestosRetenidos="180.20"/>
                       </cfdi:Comprobante>
        Recibo32.Save(Path.Combine(Carpeta, "Recibo32.xml"))

        Assert.Equal("AV. DEL SUR", XmlDomicilioDelEmisor(Carpeta, "Recibo32.xml", "calle"))
        Assert.Equal("06700", XmlDatosFiscalesDelEmisor(Carpeta, "Recibo32.xml", "cfdi:DomicilioFiscal", "codigoPostal"))
        Assert.Equal("GENERAL DE LEY", XmlRegimenFiscalDelEmisor(Carpeta, "Recibo32.xml"))
        Assert.Equal("NORTE 5", XmlDomicilioDelReceptor(Carpeta, "Recibo32.xml", "calle"))
        Assert.Equal("180.20", XmlImpuestos(Carpeta, "Recibo32.xml", "totalImpuestosRetenidos"))
    End Sub

    <Fact>
    Public Sub UnArchivoQueFaltaDaNothing()
        Assert.Null(XmlDatosBaseCFDI(Carpeta, "NoExiste.xml", "Version"))
    End Sub

End Class
