' Checks one signature Reference node by hashing the file its URI points to and comparing the
' result with its DigestValue text. The referenced path must stay inside the folder of the owning
' XML document. The helper functions canonicalize an XML node with Canonical XML and, in one case,
' re-encode the output to match the source document's declared encoding. Cert wraps an X509
' certificate loaded from Base64 text or a file. It decides whether an OCSP check applies and
' stores the status returned by the shared CertUtil.
Imports System.Security.Cryptography.Xml
Imports System.Xml
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

Namespace Untility
''' <summary>
''' 單一個R節點驗證 Reference 節點
''' </summary>
''' <remarks></remarks>
Public Class XmlSignatureReference
    Private _isValid As Boolean = True
    Private _Message As String = ""
    Private _xmlNode As XmlNode

    ''' <summary>
    ''' All checking happens here, and the results are read-only afterward. The owning document's
    ''' BaseURI must be an absolute URI, or the Uri constructor throws. The node must have a URI
    ''' attribute and a DigestValue child, or the check fails with a message saying which one is
    ''' missing.
    ''' </summary>
    Public Sub New(ByVal xn As XmlNode, ByVal sp As BaseStreamProvider)
        _xmlNode = xn
        If xn.Attributes("URI") Is Nothing Then
            _isValid = False
            _Message = String.Format("Reference URI : {0} 遺失URI屬性", "")
        Else
            If xn.SelectSingleNode("DigestValue") Is Nothing Then
                _isValid = False
                _Message = String.Format("Reference URI : {0} 遺失DigestValue屬性節點", xn.Attributes("URI").Value)
            Else

                ' Both hash providers are created, but only the one matching the digest length is
                ' used.
                Dim sha1Provider As HashAlgorithm = New SHA1CryptoServiceProvider
                Dim sha256Provider As HashAlgorithm = New SHA256CryptoServiceProvider

                ' The URI attribute is taken relative to the owning document's folder. The result
                ' is Nothing if that path would leave the folder.
                Dim filePath As String = ResolveReferencePath(Path.GetDirectoryName(New Uri(xn.OwnerDocument.BaseURI).LocalPath), xn.Attributes("URI").Value)

                If filePath IsNot Nothing AndAlso File.Exists(filePath) Then
                    Dim st As Stream = sp.getStream(filePath)
                    If st IsNot Nothing Then
                        Dim hash As String
                        ' A Base64 SHA-1 digest (20 bytes) is 28 characters and a SHA-256 digest
                        ' (32 bytes) is 44 characters, so anything longer than 28 is treated as
                        ' SHA-256.
                        If xn.SelectSingleNode("DigestValue").InnerText.Length > 28 Then
                            hash = System.Convert.ToBase64String(sha256Provider.ComputeHash(st))
                        Else
                            hash = System.Convert.ToBase64String(sha1Provider.ComputeHash(st))
                        End If
                        ' The stream from the provider is closed here, once the hash is computed.
                        st.Close()
                        ' String.Equals is an exact ordinal comparison, so leading or trailing
                        ' whitespace in the DigestValue text makes the check fail.
                        _isValid = hash.Equals(xn.SelectSingleNode("DigestValue").InnerText)
                        If _isValid Then
                            _Message = String.Format("Reference URI : {0}  雜湊值正確", xn.Attributes("URI").Value)
                        Else
                            _Message = String.Format("Reference URI : {0}  雜湊值不正確", xn.Attributes("URI").Value)
                        End If
                    Else
                        _isValid = False
                        _Message = String.Format("Reference URI : {0}  無法取得資料流", xn.Attributes("URI").Value)
                    End If
                Else
                    _isValid = False
                    _Message = String.Format("Reference URI : {0}  檔案不存在", xn.Attributes("URI").Value)
                End If
            End If
        End If
    End Sub

    Public ReadOnly Property Message() As String
        Get
            Return _Message
        End Get
    End Property

    Public ReadOnly Property isValid() As Boolean
        Get
            Return _isValid
        End Get
    End Property

    Public ReadOnly Property xmlNode() As XmlNode
        Get
            Return _xmlNode
        End Get
    End Property

#Region "utility function - 工具函式"

    ''' <summary>
    ''' Returns the full path only when it stays under baseDir. The root gets exactly one trailing
    ''' separator, so "C:\in" does not also match "C:\in2\...". For example, baseDir "C:\in" with
    ''' "..\x.xml" gives "C:\x.xml", which does not start with "C:\in\", so the result is Nothing.
    ''' Any exception from GetFullPath, such as invalid characters, also gives Nothing.
    ''' </summary>
    Private Shared Function ResolveReferencePath(ByVal baseDir As String, ByVal relativePath As String) As String
        Try
            Dim root As String = Path.GetFullPath(baseDir).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim fullPath As String = Path.GetFullPath(root & relativePath)
            If fullPath.StartsWith(root, StringComparison.OrdinalIgnoreCase) Then
                Return fullPath
            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Serializes the node's OuterXml as UTF-8, runs it through Canonical XML without comments, and
    ''' returns the canonical bytes.
    ''' </summary>
    Friend Shared Function C14NTransform(ByVal xn As XmlNode) As Byte()

        Dim bs As Byte() = Encoding.UTF8.GetBytes(xn.OuterXml)
        'load Xml segment, and transform 
        Dim transform As XmlDsigC14NTransform = New XmlDsigC14NTransform()
        Dim buffer As Byte()
        Using mstream As MemoryStream = New MemoryStream(bs)
            transform.LoadInput(mstream)
        End Using
        Using stream As Stream = CType(transform.GetOutput, Stream)
            ' In VB, an upper bound of Length-1 allocates exactly Length bytes.
            buffer = New Byte(CInt(stream.Length - 1)) {}
            stream.Read(buffer, 0, CInt(stream.Length))
        End Using
        Return buffer
    End Function

    ''' <summary>
    ''' Same as C14NTransform, but the node is first reparsed into a new XmlDocument. With the
    ''' default PreserveWhitespace of False, that reparse drops whitespace-only text nodes before
    ''' canonicalization.
    ''' </summary>
    Friend Shared Function C14NTransformNPW(ByVal xn As XmlNode) As Byte()

        Dim xd As New XmlDocument
        xd.LoadXml(xn.OuterXml)
        Dim bs As Byte() = Encoding.UTF8.GetBytes(xd.OuterXml)
        'load Xml segment, and transform 
        Dim transform As XmlDsigC14NTransform = New XmlDsigC14NTransform()
        Dim buffer As Byte()
        Using mstream As MemoryStream = New MemoryStream(bs)
            transform.LoadInput(mstream)
        End Using
        Using stream As Stream = CType(transform.GetOutput, Stream)
            buffer = New Byte(CInt(stream.Length - 1)) {}
            stream.Read(buffer, 0, CInt(stream.Length))
        End Using
        Return buffer
    End Function

    ''' <summary>
    ''' xml沒有簽章時，被簽始文件(如network)會有編碼問題 
    ''' </summary>
    ''' <param name="xn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function C14NTransformNPWENC(ByVal xn As XmlNode) As Byte()

        ' The target encoding comes from the owning document's XML declaration, upper-cased. It
        ' stays UTF-8 when the document has no declaration.
        Dim coding As String = "UTF-8"
        If xn.OwnerDocument.FirstChild.NodeType = XmlNodeType.XmlDeclaration Then
            coding = CType(xn.OwnerDocument.FirstChild, XmlDeclaration).Encoding.ToUpper()
        End If


        Dim xd As New XmlDocument

        xd.LoadXml(xn.OuterXml)

        Dim bs As Byte() = Encoding.UTF8.GetBytes(xd.OuterXml)
        'load Xml segment, and transform 
        Dim transform As XmlDsigC14NTransform = New XmlDsigC14NTransform()
        Dim buffer As Byte()
        Using mstream As MemoryStream = New MemoryStream(bs)
            transform.LoadInput(mstream)
        End Using
        Using stream As Stream = CType(transform.GetOutput, Stream)
            buffer = New Byte(CInt(stream.Length - 1)) {}
            stream.Read(buffer, 0, CInt(stream.Length))
        End Using

        ' Only UNICODE, BIG5 and CNS11643 are re-encoded. Every other encoding returns the
        ' canonical UTF-8 bytes unchanged.
        If Not (coding = "UNICODE" OrElse coding = "BIG5" OrElse coding = "CNS11643") Then

            Return buffer
        Else
            'utf-8 to unicode
            Dim utf8 As New UTF8Encoding
            ' The canonical UTF-8 bytes are decoded back into a string, so they can be re-encoded
            ' below.
            Dim decoder As Decoder = utf8.GetDecoder


            Dim l As Integer = decoder.GetCharCount(buffer, 0, buffer.Length)
            Dim chars(l - 1) As [Char]
            decoder.GetChars(buffer, 0, buffer.Length, chars, 0)
            Dim outString As New String(chars)


            Dim outb As Byte()
            ' BIG5 and CNS11643 both use Encoding.Default, the machine's ANSI code page, so the
            ' result depends on the system locale. UNICODE gives UTF-16 little-endian bytes with
            ' no byte order mark.
            If coding.Equals("BIG5") OrElse coding.Equals("CNS11643") Then
                outb = Encoding.Default.GetBytes(outString)
            Else
                outb = Encoding.Unicode.GetBytes(outString)

            End If

            Return outb
        End If

    End Function

#End Region
End Class

Public Class Cert
    ''' <summary>
    ''' Must be assigned before checkOCSP is called on any Cert, because checkOCSP calls through
    ''' this shared instance.
    ''' </summary>
    Public Shared certUtil As CertUtil

    Public Enum CertificateType
        File
        Base64
    End Enum

    Private _certType As CertificateType = CertificateType.Base64
    Private _certContent As String = ""
    Private _X509Certificate As X509Certificate2 = Nothing

    ''' <summary>
    ''' Keeps the value 無 until checkOCSP stores a query result.
    ''' </summary>
    Friend _憑證狀態 As CertUtil.OCSP查詢結果 = CertUtil.OCSP查詢結果.無
    Private _ocspNeeded As Boolean = False
    Private _signTime As DateTime

    Public Sub New(ByVal certType As CertificateType, ByVal certContent As String)
        _certType = certType
        _certContent = certContent
        ' A parse failure is swallowed and X509Certificate stays Nothing, so callers must check it
        ' before use.
        Try
            If _certType = CertificateType.Base64 Then
                _X509Certificate = New X509Certificate2(Convert.FromBase64String(_certContent))
            Else
                _X509Certificate = New X509Certificate2(_certContent)
            End If
        Catch ex As Exception

        End Try

        ' The issuer string must match this distinguished name exactly, with case and spacing as
        ' written. Any other issuer, or a certificate that failed to load, means no OCSP check.
        _ocspNeeded = _X509Certificate IsNot Nothing AndAlso _X509Certificate.Issuer.Equals("OU=內政部憑證管理中心, O=行政院, C=TW")
    End Sub

    ''' <summary>
    ''' The constructor does not set this, so it reads DateTime.MinValue until a caller assigns it.
    ''' </summary>
    Public Property signTime() As DateTime
        Get
            Return _signTime
        End Get
        Set(ByVal value As DateTime)
            _signTime = value
        End Set
    End Property

    Public ReadOnly Property X509Certificate() As X509Certificate2
        Get
            Return _X509Certificate
        End Get
    End Property

    Public ReadOnly Property certType() As CertificateType
        Get
            Return _certType
        End Get
    End Property

    Public ReadOnly Property certContent() As String
        Get
            Return _certContent
        End Get
    End Property

    Public ReadOnly Property 需作OCSP檢查() As Boolean
        Get
            Return _ocspNeeded
        End Get
    End Property

    Public ReadOnly Property 憑證狀態() As CertUtil.OCSP查詢結果
        Get
            Return _憑證狀態
        End Get
    End Property

    ''' <summary>
    ''' The result is stored so that 憑證狀態 returns the most recent query outcome.
    ''' </summary>
    Public Function checkOCSP() As CertUtil.OCSP查詢結果
        _憑證狀態 = certUtil.OCSP查詢(_X509Certificate)
        Return _憑證狀態
    End Function



End Class
End Namespace
