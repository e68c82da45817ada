Imports System.Xml

''' <summary>
''' Small working replacement for the MSXML2 document, on System.Xml, with the members the add-in
''' calls. As MSXML does, load never throws: a missing or bad file leaves an empty document. The
''' prefixes in a query are the ones the file itself declares; one it does not declare finds
''' nothing.
''' </summary>
Public Class DOMDocument

    Private Documento As New XmlDocument
    Private Prefijos As XmlNamespaceManager

    Public Property resolveExternals As Boolean = True
    ''' <summary>
    ''' Kept as MSXML keeps it, True when new; this replacement always loads before load returns.
    ''' </summary>
    Public Property async As Boolean = True

    Public Function load(ByVal Ruta As String) As Boolean
        Documento = New XmlDocument With {.XmlResolver = If(resolveExternals, New XmlUrlResolver, Nothing)}
        Prefijos = Nothing
        Try
            Documento.Load(Ruta)
        Catch ex As Exception
            Documento = New XmlDocument
            Return False
        End Try
        Prefijos = New XmlNamespaceManager(Documento.NameTable)
        ' XPath does not see xmlns declarations as attributes; the DOM does.
        For Each Elemento As XmlElement In Documento.GetElementsByTagName("*")
            For Each Declaracion As XmlAttribute In Elemento.Attributes
                If Declaracion.Prefix = "xmlns" AndAlso Not Prefijos.HasNamespace(Declaracion.LocalName) Then
                    Prefijos.AddNamespace(Declaracion.LocalName, Declaracion.Value)
                End If
            Next
        Next
        Return True
    End Function

    Public Function selectNodes(ByVal Consulta As String) As IXMLDOMNodeList
        If Prefijos Is Nothing Then Return New IXMLDOMNodeList(Nothing)
        Try
            Return New IXMLDOMNodeList(Documento.SelectNodes(Consulta, Prefijos))
        Catch ex As System.Xml.XPath.XPathException
            Return New IXMLDOMNodeList(Nothing)
        End Try
    End Function

    Public Function getElementsByTagName(ByVal Nombre As String) As IXMLDOMNodeList
        Return New IXMLDOMNodeList(Documento.GetElementsByTagName(Nombre))
    End Function

End Class

Public Class IXMLDOMNodeList
    Implements IEnumerable

    Private ReadOnly Nodos As New List(Of IXMLDOMNode)

    Friend Sub New(ByVal Lista As XmlNodeList)
        If Lista IsNot Nothing Then
            For Each Elemento As XmlNode In Lista
                Nodos.Add(New IXMLDOMNode(Elemento))
            Next
        End If
    End Sub

    Public ReadOnly Property length As Integer
        Get
            Return Nodos.Count
        End Get
    End Property

    ''' <summary>
    ''' Nothing past the end of the list, as in MSXML.
    ''' </summary>
    Public Function item(ByVal Indice As Integer) As IXMLDOMNode
        If Indice < 0 OrElse Indice >= Nodos.Count Then Return Nothing
        Return Nodos(Indice)
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Nodos.GetEnumerator()
    End Function

End Class

Public Class IXMLDOMNode

    Private ReadOnly Nodo As XmlNode

    Friend Sub New(ByVal Elemento As XmlNode)
        Nodo = Elemento
    End Sub

    Public ReadOnly Property text As String
        Get
            Return Nodo.InnerText
        End Get
    End Property

    Public ReadOnly Property attributes As IXMLDOMNamedNodeMap
        Get
            If Nodo.Attributes Is Nothing Then Return Nothing
            Return New IXMLDOMNamedNodeMap(Nodo.Attributes)
        End Get
    End Property

End Class

Public Class IXMLDOMNamedNodeMap

    Private ReadOnly Atributos As XmlAttributeCollection

    Friend Sub New(ByVal Coleccion As XmlAttributeCollection)
        Atributos = Coleccion
    End Sub

    Public ReadOnly Property length As Integer
        Get
            Return Atributos.Count
        End Get
    End Property

    Public Function getNamedItem(ByVal Nombre As String) As IXMLDOMNode
        Dim Atributo As XmlAttribute = Atributos(Nombre)
        If Atributo Is Nothing Then Return Nothing
        Return New IXMLDOMNode(Atributo)
    End Function

End Class
