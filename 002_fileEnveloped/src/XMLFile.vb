' Checks an envelope XML file. The constructor loads the document, checks its root element and
' gives every X509Certificate a signing time. If a stream provider can be created, it then checks
' every signature Reference and the digests of the external files named by URI. Failures are not
' thrown: they are ORed as bits into one XMLFile驗證結果 value and gathered in two file-name
' collections, which read-only properties expose. The hash providers are shared by all instances.
Imports System.Security.Cryptography
Imports System.Xml
Imports fileEnveloped.Untility
Imports System.IO
Public Class XMLFile
    ''' <summary>
    ''' The constructor resets this to 無錯誤 before any check, so later bits are ORed onto zero.
    ''' </summary>
    Private _xMLFile驗證結果 As XMLFile驗證結果 = XMLFile驗證結果.尚未驗證
    Private _origXmlDocument As New XmlDocument
    Private _crs() As Cert
    Private Shared sha1CSP As New SHA1CryptoServiceProvider
    Private Shared sha256CSP As New SHA256CryptoServiceProvider

    Private _ReferenceNodes As XmlNodeList
    Public Shared mediaEnveFiles As Hashtable
    Private _fileName As String = ""
    Private _sp As BaseStreamProvider

    Private _XmlSignatureReferenceCollection As New XmlSignatureReferenceCollection
    Private _雜湊錯誤外部檔案集合 As New stringCollection
    Private _遺失外部檔案集合 As New stringCollection
    Private _XmlSignatureNodeCollection As New XmlSignatureNodeCollection

    Public Sub New(ByVal fileName As String)

        _xMLFile驗證結果 = XMLFile驗證結果.無錯誤
        _fileName = fileName

        Try
            Dim docRoot As New XmlDocument()
            docRoot.XmlResolver = Nothing
            docRoot.Load(fileName)

            If docRoot.DocumentElement.Name.ToUpper <> "媒體封裝檔" Then
                _xMLFile驗證結果 = _xMLFile驗證結果 Or XMLFile驗證結果.不是封裝檔
            End If

        Catch ex As Exception
            _xMLFile驗證結果 = _xMLFile驗證結果 Or XMLFile驗證結果.不合法的XML
        End Try

        ' Later steps run only when both early checks passed. Otherwise the object keeps just
        ' those bits and empty collections.
        If _xMLFile驗證結果 = XMLFile驗證結果.無錯誤 Then
            '開啟封裝檔
            _origXmlDocument.XmlResolver = Nothing
            _origXmlDocument.Load(fileName)

            Dim cs As XmlNodeList = _origXmlDocument.SelectNodes("//X509Certificate")

            ' With no certificates, the range 0 To -1 gives an empty array and the loop is
            ' skipped.
            ReDim _crs(0 To cs.Count - 1)
            For i = 0 To cs.Count - 1
                _crs(i) = New Cert(Cert.CertificateType.Base64, cs(i).InnerText)

                ' st keeps a sentinel unless a time is parsed. The comparison below uses it to
                ' decide whether to try the time-stamp fallback.
                Dim st As DateTime = DateTime.Parse("1900/1/1")

                Dim signDate As String

                Try
                    Dim noSigningTimeNode As Boolean = False
                    Try
                        ' The lookup starts at the certificate's fourth ancestor. If nothing
                        ' matches, reading InnerText throws, and the flag moves the lookup to the
                        ' 產生時間 attribute one level higher.
                        signDate = cs(i).ParentNode.ParentNode.ParentNode.ParentNode.SelectSingleNode("Object/異動資訊/簽章時間 | 加簽時間").InnerText
                    Catch ex As Exception
                        noSigningTimeNode = True
                    End Try
                    If noSigningTimeNode = True Then
                        signDate = cs(i).ParentNode.ParentNode.ParentNode.ParentNode.ParentNode.Attributes("產生時間").Value
                    End If

                    ' The text is a three-digit 民國 year followed by two-digit month, day and hour.
                    ' Adding 1911 turns 112 into 2023, and minutes are fixed at 00. A short or
                    ' malformed value throws and is swallowed, leaving the sentinel.
                    Dim ROCyear As Integer = Integer.Parse(signDate.Substring(0, 3))                        '民國年
                    ROCyear += 1911
                    st = DateTime.Parse(ROCyear.ToString() & "/" & signDate.Substring(3, 2) & "/" & signDate.Substring(5, 2) & " " & signDate.Substring(7, 2) & ":00")
                Catch ex As Exception

                End Try

                ' GenTime is read as yyyyMMddHHmmss, split at offsets 0, 4, 6, 8, 10 and 12. If
                ' this also fails, the certificate's signTime stays at the sentinel.
                If st = Date.Parse("1900/1/1") Then
                    Try
                        signDate = cs(i).ParentNode.ParentNode.ParentNode.ParentNode.SelectSingleNode("簽章時戳/GenTime").InnerText
                        st = DateTime.Parse(signDate.Substring(0, 4) & "/" & signDate.Substring(4, 2) & "/" & signDate.Substring(6, 2) & " " & signDate.Substring(8, 2) & ":" & signDate.Substring(10, 2) & ":" & signDate.Substring(12, 2))
                    Catch ex As Exception

                    End Try
                End If

                _crs(i).signTime = st

            Next

            ' Only references with a file URI are external files; an empty or "#" URI points into
            ' this document. checkSignature still walks every Reference.
            _ReferenceNodes = _origXmlDocument.SelectNodes("//Reference[@URI != '' and not(starts-with(@URI, '#'))]")

            ' Without a provider, neither check runs and the result keeps only the bits set so
            ' far.
            _sp = BaseStreamProvider.Create(Me)
            If _sp IsNot Nothing Then
                checkSignature()
                checkExternalFiles()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Wraps every Reference element in the document, internal or external, and ORs 簽章錯誤 for each
    ''' invalid one. The collection is never cleared, so a second call adds duplicates.
    ''' </summary>
    Public Sub checkSignature()
        Dim nodeCollection As XmlNodeList = _origXmlDocument.GetElementsByTagName("Reference")
        For i = 0 To nodeCollection.Count - 1
            Dim objXmlSignatureReference As New XmlSignatureReference(nodeCollection(i), _sp)
            If objXmlSignatureReference.isValid = False Then
                _xMLFile驗證結果 = _xMLFile驗證結果 Or XMLFile驗證結果.簽章錯誤
            End If
            _XmlSignatureReferenceCollection.Add(objXmlSignatureReference)
        Next

    End Sub

    ''' <summary>
    ''' Relies on _ReferenceNodes and _sp from the constructor. Each URI is resolved against the
    ''' envelope's own folder and ends as out of folder, missing, unreadable or digest-compared.
    ''' </summary>
    Public Sub checkExternalFiles()

        For Each n As XmlNode In _ReferenceNodes
            Dim baseDir As String = Path.GetDirectoryName(New Uri(xmlDocument.BaseURI).LocalPath)
            ' The URI is appended after '/', so a value like "../x.pdf" lands above baseDir and is
            ' flagged 外部檔案不符規定 below.
            Dim FilePath As String = baseDir & Path.AltDirectorySeparatorChar & n.Attributes("URI").Value
            If Not IsInsideFolder(baseDir, FilePath) Then
                _xMLFile驗證結果 = _xMLFile驗證結果 Or XMLFile驗證結果.外部檔案不符規定
                Continue For
            End If
            If File.Exists(FilePath) Then
                Dim s As Stream = _sp.getStream(FilePath)
                If s IsNot Nothing Then
                    '檢查stream雜湊相同
                    Dim hashDigestStr As String
                    Dim dv As XmlNode = n.SelectSingleNode("DigestValue")

                    ' Base64 of a 20-byte SHA-1 hash is 28 characters and of a 32-byte SHA-256
                    ' hash is 44. Anything longer than 28 is therefore checked with SHA-256.
                    If dv IsNot Nothing AndAlso dv.InnerText.Length > 28 Then
                        hashDigestStr = Convert.ToBase64String(sha256CSP.ComputeHash(s))
                    Else
                        hashDigestStr = Convert.ToBase64String(sha1CSP.ComputeHash(s))
                    End If
                    s.Close()
                    ' A missing DigestValue adds a note to 雜湊錯誤外部檔案集合 but sets no result bit.
                    If dv Is Nothing Then
                        _雜湊錯誤外部檔案集合.Add(Path.GetFileName(FilePath) & "缺少DigestValue節點")
                    Else
                        If hashDigestStr <> dv.InnerText Then
                            _xMLFile驗證結果 = _xMLFile驗證結果 Or XMLFile驗證結果.外部檔案雜湊值錯誤
                            _雜湊錯誤外部檔案集合.Add(Path.GetFileName(FilePath))
                        End If
                    End If
                Else
                    _xMLFile驗證結果 = _xMLFile驗證結果 Or XMLFile驗證結果.外部檔案雜湊值錯誤
                    _雜湊錯誤外部檔案集合.Add(String.Format("{0}取得資料流失敗", FilePath))
                End If
            Else
                _xMLFile驗證結果 = _xMLFile驗證結果 Or XMLFile驗證結果.外部檔案遺失
                _遺失外部檔案集合.Add(Path.GetFileName(FilePath))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Compares full paths by ordinal, case-insensitive prefix. The trailing separator stops a
    ''' sibling such as "C:\ab" from matching root "C:\a". An empty baseDir means the current
    ''' directory, and any path exception counts as outside.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal baseDir As String, ByVal filePath As String) As Boolean
        Try
            Dim root As String = Path.GetFullPath(If(String.IsNullOrEmpty(baseDir), ".", baseDir))
            If Not root.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                root &= Path.DirectorySeparatorChar
            End If
            Return Path.GetFullPath(filePath).StartsWith(root, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public ReadOnly Property fileName() As String
        Get
            Return _fileName
        End Get
    End Property

    Public ReadOnly Property xmlDocument() As XmlDocument
        Get
            Return _origXmlDocument
        End Get
    End Property

    Public ReadOnly Property 遺失外部檔案集合() As stringCollection
        Get
            Return _遺失外部檔案集合
        End Get
    End Property

    Public ReadOnly Property 雜湊錯誤外部檔案集合() As stringCollection
        Get
            Return _雜湊錯誤外部檔案集合
        End Get
    End Property

    Public ReadOnly Property xMLFile驗證結果() As XMLFile驗證結果
        Get
            Return _xMLFile驗證結果
        End Get
    End Property

    Public ReadOnly Property 檢測簽章集合() As XmlSignatureReferenceCollection
        Get
            Return _XmlSignatureReferenceCollection
        End Get
    End Property
End Class
