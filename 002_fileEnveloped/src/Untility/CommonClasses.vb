' Holds shared application settings and an XML resolver used when loading documents. AppSettings
' joins the shared datasPath folder with file names read from the config file's appSettings
' section. myXmlResolver sends DTD and entity lookups to one fixed folder, whatever the document's
' location.
Namespace Untility
Public Class CommonClasses
End Class

Public Class AppSettings
    ''' <summary>
    ''' AppSettingsReader reads the appSettings section. GetValue throws if a key is missing, so
    ''' every path property below needs its key in the config file.
    ''' </summary>
    Private Shared configurationAppSettings As New System.Configuration.AppSettingsReader()
    ''' <summary>
    ''' Assign datasPath before reading any path property, because each getter reads it on every
    ''' call and does not cache the result.
    ''' </summary>
    Public Shared datasPath As String = ""  ''憑證路徑
    Public Shared DTDPath As String = "" '' DTD 路徑
    Public Shared CustomDTDPath As String = "" '' 自定義DTD 路徑
    Public Shared OrgID As Integer = 3181
    Public Shared OrgFullName As String = ""
    Public Shared useSoftwareCert As Boolean = False
    ''' <summary>
    ''' For example, datasPath "C:\data" and config value "ocsp.cer" give "C:\data\ocsp.cer". The
    ''' value is built fresh on each read, so a later change to datasPath is picked up.
    ''' </summary>
    Public Shared ReadOnly Property ocspCertFile() As String
        Get
            Return datasPath & "\" & CStr(configurationAppSettings.GetValue("ocspCertFile", GetType(String)))
        End Get
    End Property

    Public Shared ReadOnly Property caCertFile() As String
        Get
            Return datasPath & "\" & CStr(configurationAppSettings.GetValue("caCertFile", GetType(String)))
        End Get
    End Property

    Public Shared ReadOnly Property rqCertFile() As String
        Get
            Return datasPath & "\" & CStr(configurationAppSettings.GetValue("rqCertFile", GetType(String)))
        End Get
    End Property

    Public Shared ReadOnly Property testCertFile() As String
        Get
            Return datasPath & "\" & CStr(configurationAppSettings.GetValue("testCertFile", GetType(String)))
        End Get
    End Property

    Public Shared ReadOnly Property settingsFile() As String
        Get
            Return datasPath & "\" & CStr(configurationAppSettings.GetValue("settingsFile", GetType(String)))
        End Get
    End Property

    Public Shared ReadOnly Property rulesFile() As String
        Get
            Return datasPath & "\" & CStr(configurationAppSettings.GetValue("rulesFile", GetType(String)))
        End Get
    End Property

    Public Shared ReadOnly Property sampleXml() As String
        Get
            Return datasPath & "\" & CStr(configurationAppSettings.GetValue("sampleXml", GetType(String)))
        End Get
    End Property

    Public Shared ReadOnly Property logdb() As String
        Get
            Return datasPath & "\" & CStr(configurationAppSettings.GetValue("logdb", GetType(String)))
        End Get
    End Property


End Class


''' <summary>
''' Pass this resolver to XML readers so that DOCTYPE references resolve against a configured folder
''' rather than the document's own folder.
''' </summary>
Public Class myXmlResolver
    Inherits System.Xml.XmlUrlResolver
    Private _dtdPath As String
    Public Sub New(ByVal DTDPath As String)
        _dtdPath = DTDPath
    End Sub
    ''' <summary>
    ''' The extension check is case-insensitive. For .DTD and .ENT the base URI is dropped, so
    ''' "x.dtd" always resolves to _dtdPath\x.dtd. Any other reference uses the normal base-relative
    ''' resolution.
    ''' </summary>
    Public Overrides Function ResolveUri(ByVal baseUri As System.Uri, ByVal relativeUri As String) As System.Uri
        If relativeUri.ToUpper().EndsWith(".DTD") Then
            Return MyBase.ResolveUri(Nothing, _dtdPath & "\" & relativeUri)
        ElseIf relativeUri.ToUpper().EndsWith(".ENT") Then
            Return MyBase.ResolveUri(Nothing, _dtdPath & "\" & relativeUri)
        Else
            Return MyBase.ResolveUri(baseUri, relativeUri)
        End If
    End Function
End Class


End Namespace
