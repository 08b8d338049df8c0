Option Strict On
Option Explicit On

Imports DrataLor
Imports System.Xml

''' <summary>
''' Stored CFDI of a document captured from FechaReforma2012 on (the SAT's CFDI 3.3 and 4.0 XML).
''' Documents captured before that date are read by BlobStore.
''' </summary>
Public NotInheritable Class QueryRepository
    Implements IDisposable

    Private Const NamespaceCfd3 As String = "http://www.sat.gob.mx/cfd/3"
    Private Const NamespaceCfd4 As String = "http://www.sat.gob.mx/cfd/4"
    Private Const NamespaceTimbre As String = "http://www.sat.gob.mx/TimbreFiscalDigital"

    Private BaseDeDatos As clsConexion

    Sub New(ByVal Conexion As clsConexion)
        Me.BaseDeDatos = Conexion
    End Sub

    ''' <summary>
    ''' True when the document has a stored comprobante. Inside its period (EnPeriodo) the stored
    ''' XML must also be a complete CFDI that carries the SAT stamp.
    ''' </summary>
    Public Function CheckStatus(ByVal IDDocumento As Long, ByVal EnPeriodo As Boolean) As Boolean
        Dim Xml As Byte() = GetEncodedBytes(IDDocumento)
        If Xml.Length = 0 Then Return False
        If Not EnPeriodo Then Return True
        Return EsComprobanteTimbrado(Xml)
    End Function

    ''' <summary>
    ''' The stored XML of the document with its certificate, or an empty array.
    ''' </summary>
    Public Function GetEncodedBytes(ByVal IDDocumento As Long) As Byte()
        Using Emisor As New EmisorComprobante(Me.BaseDeDatos)
            Return Emisor.ObtenerXmlDocumento(IDDocumento)
        End Using
    End Function

    ''' <summary>
    ''' A CFDI 3.3 (namespace cfd/3) or 4.0 (cfd/4) with Emisor and Receptor RFC, at least one
    ''' Concepto and a TimbreFiscalDigital whose UUID is a GUID.
    ''' </summary>
    Public Shared Function EsComprobanteTimbrado(ByVal Xml As Byte()) As Boolean
        Dim Documento As New XmlDocument
        Try
            Using Flujo As New IO.MemoryStream(Xml)
                Documento.Load(Flujo)
            End Using
        Catch ex As XmlException
            Return False
        End Try

        Dim Raiz As XmlElement = Documento.DocumentElement
        If Raiz.LocalName <> "Comprobante" Then Return False
        Dim Version As String = Raiz.GetAttribute("Version")
        If Not ((Raiz.NamespaceURI = NamespaceCfd3 And Version = "3.3") Or (Raiz.NamespaceURI = NamespaceCfd4 And Version = "4.0")) Then Return False

        Dim Espacios As New XmlNamespaceManager(Documento.NameTable)
        Espacios.AddNamespace("cfdi", Raiz.NamespaceURI)
        Espacios.AddNamespace("tfd", NamespaceTimbre)
        For Each Ruta As String In {"cfdi:Emisor/@Rfc", "cfdi:Receptor/@Rfc"}
            Dim Rfc As XmlNode = Raiz.SelectSingleNode(Ruta, Espacios)
            If Rfc Is Nothing OrElse Rfc.Value.Trim.Length = 0 Then Return False
        Next
        If Raiz.SelectSingleNode("cfdi:Conceptos/cfdi:Concepto", Espacios) Is Nothing Then Return False

        Dim Timbre As XmlElement = TryCast(Raiz.SelectSingleNode("cfdi:Complemento/tfd:TimbreFiscalDigital", Espacios), XmlElement)
        If Timbre Is Nothing Then Return False
        Dim Uuid As Guid
        Return Guid.TryParse(Timbre.GetAttribute("UUID"), Uuid)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.BaseDeDatos = Nothing
    End Sub

End Class
