Imports System.Xml
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml

Namespace Untility
''' <summary>
''' Verifies one XML signature element entirely in its constructor, so the outcome is fixed once New
''' returns and is read through isValid and Message.
''' </summary>
Public Class XmlSignatureNode

    ''' <summary>
    ''' Holds the SignedInfo child of the signature node; it is Nothing when that child is missing,
    ''' and then the constructor stops early.
    ''' </summary>
    Private _SignedInfo As System.Xml.XmlNode
    Private _XmlSignatureReferenceCollection As New XmlSignatureReferenceCollection
    ''' <summary>
    ''' Starts True so that the Try block runs; each failing step sets it False.
    ''' </summary>
    Private _isValid As Boolean = True
    Private _Message As String = ""
    Private _xmlNode As System.Xml.XmlNode

    ''' <summary>
    ''' One instance of each hash algorithm is shared by every XmlSignatureNode, and the constructor
    ''' picks between them when it verifies SignatureValue.
    ''' </summary>
    Friend Shared _sha1 As HashAlgorithm = New SHA1CryptoServiceProvider
    Friend Shared _sha2 As HashAlgorithm = New SHA256CryptoServiceProvider

    ''' <summary>
    ''' The steps run in this order: SignedInfo must exist, then each Reference is built (which
    ''' hashes its file through sp), then three canonical byte forms of SignedInfo are made, then
    ''' SignatureValue and the KeyInfo certificate are checked. The signature counts as valid only
    ''' if one form verifies and every reference is valid.
    ''' </summary>
    Public Sub New(ByVal xn As XmlNode, ByVal sp As BaseStreamProvider)
        _xmlNode = xn
        Dim signerCN As String = ""
        ' This unprefixed XPath is relative to xn, so it finds only a direct child named
        ' SignedInfo that is in no namespace.
        _SignedInfo = xn.SelectSingleNode("SignedInfo")
        If _SignedInfo Is Nothing Then
            _Message = String.Format("Signature Id:{0}  遺失必要節點SignedInfo ", If(xn.Attributes("Id") Is Nothing, "沒有Id", xn.Attributes("Id").Value))
            If signerCN <> "" Then _Message &= ", 簽核人員:" & signerCN
            _isValid = False
            Exit Sub
        End If

        ' References are built even when SignatureValue turns out to be missing, so the collection
        ' is filled whenever SignedInfo exists; each XmlSignatureReference decides its own
        ' validity in its constructor.
        Dim nl As XmlNodeList = _SignedInfo.SelectNodes("Reference")

        For i As Integer = 0 To nl.Count - 1
            _XmlSignatureReferenceCollection.Add(New XmlSignatureReference(nl(i), sp))
        Next

        Dim c14n, c14n_NPW, c14n_NPW_ENC As Byte()

        ' All three forms are computed before the Try, so an exception from them reaches the
        ' caller, for example LoadXml rejecting the reparsed markup.
        c14n = C14NTransform(_SignedInfo)
        c14n_NPW = C14NTransformNPW(_SignedInfo)
        c14n_NPW_ENC = C14NTransformNPWENC(_SignedInfo)

        ' A missing SignatureValue leaves _isValid False, so the Try body below is skipped and
        ' this message stays.
        Dim signvalue As System.Xml.XmlNode = xn.SelectSingleNode("SignatureValue")

        If signvalue Is Nothing Then
            _isValid = False
            _Message = String.Format("Signature Id:{0}  遺失必要節點SignatureValue ", If(xn.Attributes("Id") Is Nothing, "沒有Id", xn.Attributes("Id").Value))
        End If

        Try
            If _isValid Then

                Dim sv As String = signvalue.InnerText
                ' A missing KeyInfo/X509Data/X509Certificate node raises a NullReferenceException,
                ' and bad Base64 raises a FormatException; each goes to a different Catch clause
                ' below, with a different message.
                Dim cert As New X509Certificate2(Convert.FromBase64String(xn.SelectSingleNode("KeyInfo/X509Data/X509Certificate").InnerText))
                ' A key that is not an RSACryptoServiceProvider fails this cast and goes to the
                ' general Catch.
                Dim rsaa As RSACryptoServiceProvider = CType(cert.PublicKey.Key, RSACryptoServiceProvider)
                ' With zero references the loop below leaves this True, so validity then rests on
                ' the signature alone.
                Dim allrefValid As Boolean = True

                For i As Integer = 0 To _XmlSignatureReferenceCollection.Count - 1
                    If _XmlSignatureReferenceCollection(i).isValid = False Then
                        allrefValid = False
                    End If
                Next

                ' The hash follows SignedInfo's SignatureMethod: SHA-256 for RSA-SHA256, otherwise SHA-1.
                Dim sm As XmlNode = _SignedInfo.SelectSingleNode("SignatureMethod/@Algorithm")
                Dim signatureHash As HashAlgorithm = If(sm IsNot Nothing AndAlso sm.Value = My.Settings.S_Algorithm_256, _sha2, _sha1)
                ' VerifyData runs before AndAlso, so the signature is checked even when a
                ' reference failed; an invalid reference makes every attempt False, and all three
                ' forms get tried.
                _isValid = rsaa.VerifyData(c14n, signatureHash, Convert.FromBase64String(sv)) AndAlso allrefValid
                ' The forms are tried in order and the first one that verifies wins. A signer
                ' whose bytes lack the whitespace kept in the loaded document can still match a
                ' reparsed form, because a new XmlDocument discards insignificant whitespace by
                ' default.
                If _isValid = False Then
                    _isValid = rsaa.VerifyData(c14n_NPW, signatureHash, Convert.FromBase64String(sv)) AndAlso allrefValid
                End If
                If _isValid = False Then
                    _isValid = rsaa.VerifyData(c14n_NPW_ENC, signatureHash, Convert.FromBase64String(sv)) AndAlso allrefValid
                End If

                ' The message does not say whether the signature or a reference failed; the detail
                ' for each reference is in that item's Message.
                If _isValid Then
                    _Message = String.Format("Signature Id:{0}  驗簽成功", If(xn.Attributes("Id") Is Nothing, "沒有Id", xn.Attributes("Id").Value))
                Else
                    _Message = String.Format("Signature Id:{0}  驗簽失敗", If(xn.Attributes("Id") Is Nothing, "沒有Id", xn.Attributes("Id").Value))
                End If
            End If
        Catch ex As FormatException
            ' The FormatException comes from Base64 decoding of the certificate or of
            ' SignatureValue, and its text goes into the message.
            _isValid = False
            _Message = String.Format("Signature Id:{0},錯誤訊息:{1}", If(xn.Attributes("Id") Is Nothing, "沒有Id", xn.Attributes("Id").Value), ex.Message)
        Catch ex As Exception
            ' Any other failure, such as a missing certificate node or a non-RSA key, is reported
            ' as the signer's certificate or public key being unobtainable.
            _isValid = False
            _Message = String.Format("Signature Id:{0}  無法取得簽章者憑證或公開金鑰", If(xn.Attributes("Id") Is Nothing, "沒有Id", xn.Attributes("Id").Value))
        End Try
    End Sub

    Public ReadOnly Property isValid() As Boolean
        Get
            Return _isValid
        End Get
    End Property
    Public ReadOnly Property Message() As String
        Get
            Return _Message
        End Get
    End Property
    Public ReadOnly Property xmlNode() As XmlNode
        Get
            Return _xmlNode
        End Get
    End Property
    ''' <summary>
    ''' This is empty when SignedInfo was missing, since the constructor exits before reading any
    ''' Reference.
    ''' </summary>
    Public ReadOnly Property xmlSignatureReferenceCollection() As XmlSignatureReferenceCollection
        Get
            Return _XmlSignatureReferenceCollection
        End Get
    End Property

    ''' <summary>
    ''' Canonicalizes the node's own markup, passed in as UTF-8 text, without comments, and returns
    ''' the bytes read from the transform's output stream; a zero-length output gives an empty
    ''' array.
    ''' </summary>
    Friend Shared Function C14NTransform(ByVal xn As XmlNode) As [Byte]()
        Dim bigContext As Byte() = System.Text.Encoding.UTF8.GetBytes(xn.OuterXml)

        Dim transform As New XmlDsigC14NTransform


        Using mstream As New MemoryStream(bigContext)
            transform.LoadInput(mstream)
        End Using

        Dim c14n As Byte()
        Using output As Stream = transform.GetOutput()
            ReDim c14n(output.Length - 1)
            output.Read(c14n, 0, output.Length)
        End Using

        Return c14n
    End Function

    ''' <summary>
    ''' Reserializes the node through a fresh XmlDocument before canonicalizing. That document drops
    ''' insignificant whitespace by default, so on indented input the bytes can differ from
    ''' C14NTransform. The markup must be well-formed on its own, or LoadXml throws.
    ''' </summary>
    Friend Shared Function C14NTransformNPW(ByVal xn As XmlNode) As [Byte]()
        Dim cc As New XmlDocument
        cc.LoadXml(xn.OuterXml)

        Dim bigContext As Byte() = System.Text.Encoding.UTF8.GetBytes(cc.OuterXml)

        Dim transform As New XmlDsigC14NTransform


        Using mstream As New MemoryStream(bigContext)
            transform.LoadInput(mstream)
        End Using

        Dim c14n As Byte()
        Using output As Stream = transform.GetOutput()
            ReDim c14n(output.Length - 1)
            output.Read(c14n, 0, output.Length)
        End Using

        Return c14n

    End Function

    ''' <summary>
    ''' Starts like C14NTransformNPW, then re-encodes the UTF-8 canonical bytes when the owner
    ''' document's XML declaration names UNICODE, BIG5 or CNS11643, in any letter case; any other
    ''' encoding, or none, gives the same bytes as C14NTransformNPW.
    ''' </summary>
    Friend Shared Function C14NTransformNPWENC(ByVal xn As XmlNode) As [Byte]()
        Dim c14n As Byte()
        c14n = Nothing

        Dim encoding = "UTF-8"
        ' Only a declaration that is the owner document's first child counts; otherwise the value
        ' stays UTF-8.
        If xn.OwnerDocument.FirstChild.NodeType = XmlNodeType.XmlDeclaration Then
            encoding = CType(xn.OwnerDocument.FirstChild, XmlDeclaration).Encoding.ToUpper
        End If

        Dim cc As New XmlDocument
        cc.LoadXml(xn.OuterXml)

        Dim bigContext As Byte() = System.Text.Encoding.UTF8.GetBytes(cc.OuterXml)

        Dim transform As New XmlDsigC14NTransform


        Using mstream As New MemoryStream(bigContext)
            transform.LoadInput(mstream)
        End Using

        Dim before As Byte()

        Using output As Stream = transform.GetOutput()
            ReDim before(output.Length - 1)
            output.Read(before, 0, output.Length)
        End Using

        ' For example, encoding="big5" becomes "BIG5", so the text is decoded from UTF-8 and
        ' re-encoded with Encoding.Default; encoding="utf-16" is not in the list and keeps the
        ' UTF-8 bytes.
        If encoding = "UNICODE" OrElse encoding = "BIG5" OrElse encoding = "CNS11643" Then
            Dim UTF8 As New System.Text.UTF8Encoding
            Dim utf8decoder As System.Text.Decoder = UTF8.GetDecoder()
            ' The decoder first counts the characters so that the array fits exactly; an empty
            ' input gives a zero-length array.
            Dim charCount = utf8decoder.GetCharCount(before, 0, before.Length)
            Dim chars(charCount - 1) As Char
            utf8decoder.GetChars(before, 0, before.Length, chars, 0)
            Dim long_string As New String(chars)
            Dim orig As Byte()
            If encoding.Equals("BIG5") OrElse encoding.Equals("CNS11643") Then
                ' Encoding.Default is the system ANSI code page, so the result depends on the
                ' machine's locale.
                orig = System.Text.Encoding.Default.GetBytes(long_string)
            Else
                ' Encoding.Unicode is UTF-16 little-endian, and GetBytes adds no byte order mark.
                orig = System.Text.Encoding.Unicode.GetBytes(long_string)
            End If
            c14n = orig
        Else
            c14n = before
        End If

        Return c14n
    End Function
End Class

''' <summary>
''' A typed list over CollectionBase; the On* overrides compare exact runtime types, so a subclass
''' of XmlSignatureNode is rejected too.
''' </summary>
Public Class XmlSignatureNodeCollection
    Inherits System.Collections.CollectionBase

    Public Sub New()
    End Sub


    Public Default Property Item(ByVal index As Integer) As XmlSignatureNode

        Get
            Return CType(List(index), XmlSignatureNode)
        End Get
        Set(ByVal Value As XmlSignatureNode)
            List(index) = Value
        End Set
    End Property

    Public Function Add(ByVal value As XmlSignatureNode) As Integer
        Return List.Add(value)
    End Function

    Public Function IndexOf(ByVal value As XmlSignatureNode) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As XmlSignatureNode)
        List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As XmlSignatureNode)
        List.Remove(value)
    End Sub

    Public Function Contains(ByVal value As XmlSignatureNode) As Boolean
        ' If value is not of type XmlSignatureNode, this will return false.
        Return List.Contains(value)
    End Function

    ''' <summary>
    ''' On insert, CollectionBase calls OnValidate as well as this hook, so the type is checked
    ''' twice, and a failure throws before the list changes.
    ''' </summary>
    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As [Object])
        If value.GetType() IsNot GetType(XmlSignatureNode) Then
            Throw New ArgumentException("value must be of type XmlSignatureNode.", "value")
        End If
    End Sub
    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As [Object])
        If value.GetType() IsNot GetType(XmlSignatureNode) Then
            Throw New ArgumentException("value must be of type XmlSignatureNode.", "value")
        End If
    End Sub
    Protected Overrides Sub OnSet(ByVal index As Integer, ByVal oldValue As [Object], ByVal newValue As [Object])
        If newValue.GetType() IsNot GetType(XmlSignatureNode) Then
            Throw New ArgumentException("newValue must be of type XmlSignatureNode.", "newValue")
        End If
    End Sub
    ''' <summary>
    ''' This also runs for Add, Remove and the indexer setter, ahead of the specific hook.
    ''' </summary>
    Protected Overrides Sub OnValidate(ByVal value As [Object])
        If value.GetType() IsNot GetType(XmlSignatureNode) Then
            Throw New ArgumentException("value must be of type XmlSignatureNode.")
        End If
    End Sub

End Class

''' <summary>
''' The same typed-list pattern for references; XmlSignatureNode fills one of these from
''' SignedInfo's Reference children in document order.
''' </summary>
Public Class XmlSignatureReferenceCollection
    Inherits System.Collections.CollectionBase
    Public Sub New()
    End Sub

    Public Default Property Item(ByVal index As Integer) As XmlSignatureReference

        Get
            Return CType(List(index), XmlSignatureReference)
        End Get
        Set(ByVal Value As XmlSignatureReference)
            List(index) = Value
        End Set
    End Property

    Public Function Add(ByVal value As XmlSignatureReference) As Integer
        Return List.Add(value)
    End Function

    Public Function IndexOf(ByVal value As XmlSignatureReference) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As XmlSignatureReference)
        List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As XmlSignatureReference)
        List.Remove(value)
    End Sub

    Public Function Contains(ByVal value As XmlSignatureReference) As Boolean
        ' If value is not of type XmlSignatureReference, this will return false.
        Return List.Contains(value)
    End Function

    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As [Object])
        If value.GetType() IsNot GetType(XmlSignatureReference) Then
            Throw New ArgumentException("value must be of type XmlSignatureReference.", "value")
        End If
    End Sub
    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As [Object])
        If value.GetType() IsNot GetType(XmlSignatureReference) Then
            Throw New ArgumentException("value must be of type XmlSignatureReference.", "value")
        End If
    End Sub
    Protected Overrides Sub OnSet(ByVal index As Integer, ByVal oldValue As [Object], ByVal newValue As [Object])
        If newValue.GetType() IsNot GetType(XmlSignatureReference) Then
            Throw New ArgumentException("newValue must be of type XmlSignatureReference.", "newValue")
        End If
    End Sub
    Protected Overrides Sub OnValidate(ByVal value As [Object])
        If value.GetType() IsNot GetType(XmlSignatureReference) Then
            Throw New ArgumentException("value must be of type XmlSignatureReference.")
        End If
    End Sub

End Class

End Namespace
