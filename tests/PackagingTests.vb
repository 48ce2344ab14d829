Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports System.Xml

Public Class PackagingTests
    ''' <summary>
    ''' Built once when the class is first used: the year minus 1911, padded to three digits, then
    ''' month and day. For example, a year of 2000 gives "089" followed by MMdd. Envelope and volume
    ''' names are expected to carry this stamp.
    ''' </summary>
    Shared ReadOnly RocDate As String = (Now.Year - 1911).ToString("000") & Now.ToString("MMdd")

    ''' <summary>
    ''' Each call makes a fresh empty folder under the temp path with a GUID in its name, so tests
    ''' never share files.
    ''' </summary>
    Friend Shared Function NewFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "fe-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Returns the Base64 text of the file's SHA-256, the same form a DigestValue holds, so the two
    ''' compare as strings.
    ''' </summary>
    Friend Shared Function Sha256(file As String) As String
        Using hash = Security.Cryptography.SHA256.Create()
            Return Convert.ToBase64String(hash.ComputeHash(IO.File.ReadAllBytes(file)))
        End Using
    End Function

    ''' <summary>
    ''' Checks an envelope as a verifier would and returns its URIs: each digest is the SHA-256 of the
    ''' file it names, and the SignatureValue verifies with the KeyInfo certificate, the store's card
    ''' certificate, over the canonical SignedInfo.
    ''' </summary>
    Friend Shared Function CheckEnvelope(envelope As String) As String()
        ' With no resolver the declared DTD is never fetched, yet the DOCTYPE's system id can
        ' still be checked.
        Dim doc As New XmlDocument With {.XmlResolver = Nothing}
        doc.Load(envelope)
        Assert.Equal("104_ermedia_utf8.dtd", doc.DocumentType.SystemId)
        Dim folder = Path.GetDirectoryName(envelope)
        Dim uris As New List(Of String)
        For Each reference As XmlElement In doc.SelectNodes("/媒體封裝檔/Signature/SignedInfo/Reference")
            uris.Add(reference.GetAttribute("URI"))
            Assert.Equal("http://www.w3.org/2001/04/xmldsig-more#sha256", reference("DigestMethod").GetAttribute("Algorithm"))
            ' URIs use backslashes, as in "sub\b.txt"; they become slashes before being joined to
            ' the envelope's folder.
            Assert.Equal(Sha256(Path.Combine(folder, reference.GetAttribute("URI").Replace("\", "/"))), reference("DigestValue").InnerText)
        Next
        Dim certificate = doc.SelectSingleNode("//KeyInfo/X509Data/X509Certificate").InnerText
        Dim store As New X509Store(StoreName.My)
        store.Open(OpenFlags.ReadOnly)
        ' Only certificates holding a private key count, and the X509Store(StoreName) constructor
        ' opens the current user's store.
        Assert.Contains(certificate, store.Certificates.Cast(Of X509Certificate2).Where(Function(c) c.HasPrivateKey).Select(Function(c) Convert.ToBase64String(c.RawData)))
        store.Close()
        Dim c14n As New XmlDsigC14NTransform()
        Dim signedInfo As New XmlDocument()
        ' SignedInfo is copied into its own document so the canonical form covers only that
        ' element, the part an XML signature is made over.
        signedInfo.LoadXml(doc.SelectSingleNode("//SignedInfo").OuterXml)
        c14n.LoadInput(signedInfo)
        Dim canonical = CType(c14n.GetOutput(GetType(Stream)), Stream)
        Dim key = New X509Certificate2(Convert.FromBase64String(certificate)).GetRSAPublicKey()
        ' RSA PKCS#1 v1.5 with SHA-256 over the canonical bytes, using the public key of the
        ' certificate embedded in KeyInfo.
        Assert.True(key.VerifyData(canonical, Convert.FromBase64String(doc.SelectSingleNode("//SignatureValue").InnerText),
                                   HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1))
        ' Sorted so callers compare against a fixed list whatever the order of the Reference
        ' elements.
        Return uris.OrderBy(Function(u) u).ToArray()
    End Function

    <Fact>
    Sub PackTabWritesASignedEnvelopeOfTheFolder()
        Dim source = NewFolder(), logs = NewFolder()
        File.WriteAllText(Path.Combine(source, "a.txt"), "first file")
        Directory.CreateDirectory(Path.Combine(source, "sub"))
        File.WriteAllText(Path.Combine(source, "sub", "b.txt"), "second file")
        RunSta(Sub()
                   Using form = OpenMainWindow()
                       Find(Of TextBox)(form, "txtCheckXMLPath").Text = source
                       Find(Of TextBox)(form, "txtLog").Text = logs
                       ' Click returns the text of each message box the click opened; one
                       ' completion box is expected.
                       Assert.Equal({"封裝完畢"}, Click(form, "produceXML"))
                       ' Two files found, both passed, none failed.
                       Assert.Equal({"2", "2", "0"}, {"LblFileCount", "LblFilePassCount", "LblFilenPassCount"}.Select(Function(n) Find(Of Label)(form, n).Text))
                       ' Packing the same folder again keeps the first envelope and writes the _2
                       ' file checked below.
                       Assert.Equal({"封裝完畢"}, Click(form, "produceXML"))
                       Find(Of TextBox)(form, "txtCheckXMLPath").Text = NewFolder()
                       Assert.Equal({"封裝完畢"}, Click(form, "produceXML"))
                       Assert.Equal("0", Find(Of Label)(form, "LblFileCount").Text)
                   End Using
               End Sub)
        ' The first envelope lists just the two data files, the nested one with a backslash, and
        ' its digests and signature verify.
        Assert.Equal({"a.txt", "sub\b.txt"}, CheckEnvelope(Path.Combine(source, "媒體封裝檔" & RocDate & "_1.xml")))
        Assert.True(File.Exists(Path.Combine(source, "媒體封裝檔" & RocDate & "_2.xml")))
        ' All three runs leave a single file in the log folder.
        Assert.Contains("已完成媒體封裝檔", File.ReadAllText(Directory.GetFiles(logs).Single()))
    End Sub

    ''' <summary>Runs the copy tab on source and returns each volume folder of the run with its envelope's URIs.</summary>
    Shared Function RunCopyTab(form As Form, source As String, output As String, logs As String, size As String) As List(Of String)
        Find(Of TabControl)(form, "TabControl1").SelectedIndex = 1
        Find(Of TextBox)(form, "txtEnvelopeCopyFilePath").Text = source
        Find(Of TextBox)(form, "txtEnvelopOutputPath").Text = output
        Find(Of TextBox)(form, "txtEnvelopeCopyFileLog").Text = logs
        ' The size stays text so inputs such as "0" or blank reach the form's own checks; with "1"
        ' the tests expect volumes of at most 1,000,000 bytes.
        Find(Of TextBox)(form, "txtVolumeSize").Text = size
        ' Returns the message box texts of the run in order; a stopped run opens none.
        Return Click(form, "bnRunEnvelopeCopyFile")
    End Function

    ''' <summary>
    ''' Paths come back relative, with slashes turned into backslashes, and sorted. For example,
    ''' folder T with file T\sub\b.bin gives "sub\b.bin". The folder must have no trailing
    ''' separator, since the cut skips one character after it.
    ''' </summary>
    Shared Function FilesUnder(folder As String) As String()
        Return Directory.GetFiles(folder, "*", SearchOption.AllDirectories).
            Select(Function(f) f.Substring(folder.Length + 1).Replace("/", "\")).OrderBy(Function(f) f).ToArray()
    End Function

    <Fact>
    Sub CopyTabSplitsCopiesIntoSignedVolumes()
        Dim source = NewFolder(), output = NewFolder(), logs = NewFolder(), stopped = NewFolder()
        Directory.CreateDirectory(Path.Combine(source, "sub"))
        ' Two 600,000-byte files cannot share a 1,000,000-byte volume, so the copy must span at
        ' least two volumes.
        File.WriteAllBytes(Path.Combine(source, "a.bin"), New Byte(599999) {})
        File.WriteAllBytes(Path.Combine(source, "sub", "b.bin"), Enumerable.Repeat(CByte(7), 600000).ToArray())
        File.WriteAllText(Path.Combine(source, "sub", "c.txt"), "small")
        RunSta(Sub()
                   Using form = OpenMainWindow()
                       Assert.Equal({"封裝完成"}, RunCopyTab(form, source, output, logs, "1"))
                       ' All three files found, copied and passed; nothing failed.
                       Assert.Equal({"3", "3", "3", "0", "0"}, {"LblEnvelopeFileCount", "LblEnvelopeCopyFileCount", "LblEnvelopeFilePassCount",
                                    "LblEnvelopeFilenPassCount", "LblEnvelopeCopyFailFileCount"}.Select(Function(n) Find(Of Label)(form, n).Text))
                       Assert.Equal({"封裝完成"}, RunCopyTab(form, source, output, logs, "1"))
                       ' The queued click fires at the next run's first DoEvents, so that run
                       ' stops before writing any file.
                       StopDuringNextRun(form, "bnStopEnvelopeCopyFile")
                       Assert.Empty(RunCopyTab(form, source, stopped, logs, "1"))
                       Assert.True(Find(Of Button)(form, "bnRunEnvelopeCopyFile").Enabled)
                   End Using
               End Sub)
        Assert.Empty(FilesUnder(stopped))
        ' One numbered folder per completed run; the stopped run aimed elsewhere and left its
        ' folder empty.
        Assert.Equal({"001", "002"}, Directory.GetDirectories(output).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(d) d).ToArray())
        Dim volumes = Directory.GetDirectories(Path.Combine(output, "001")).OrderBy(Function(d) d).ToArray()
        ' Volumes inside a run are named by the date stamp plus a three-digit sequence.
        Assert.Equal({RocDate & "001", RocDate & "002"}, volumes.Select(Function(d) Path.GetFileName(d)))
        Dim copied As New List(Of String)
        For Each volume In volumes
            Dim files = FilesUnder(volume).Where(Function(f) f <> "媒體封裝檔.xml").ToArray()
            Assert.Equal(files, CheckEnvelope(Path.Combine(volume, "媒體封裝檔.xml")))
            ' A volume may pass 1,000,000 bytes only when it holds a single file.
            Assert.True(files.Length = 1 OrElse files.Sum(Function(f) New FileInfo(Path.Combine(volume, f.Replace("\", "/"))).Length) <= 1000000)
            copied.AddRange(files)
        Next
        ' Across all volumes each source file appears exactly once.
        Assert.Equal(FilesUnder(source), copied.OrderBy(Function(f) f))
        Assert.Contains("已完成媒體封裝檔", File.ReadAllText(Directory.GetFiles(logs).Single()))
    End Sub

    <Fact>
    Sub CopyTabStartedWithAFolderTakesOnlyWarcFiles()
        Dim source = NewFolder(), output = NewFolder(), logs = NewFolder()
        File.WriteAllText(Path.Combine(source, "crawl.warc"), "WARC/1.0")
        File.WriteAllText(Path.Combine(source, "notes.txt"), "not taken")
        RunSta(Sub()
                   ' The source folder is passed as the command-line argument.
                   Using form = OpenMainWindow(source)
                       Assert.Equal({"封裝完成"}, RunCopyTab(form, source & "\", output, logs, ""))
                       ' A blank size box holds 600 after the run.
                       Assert.Equal("600", Find(Of TextBox)(form, "txtVolumeSize").Text)
                       Assert.Equal({"封裝完成"}, RunCopyTab(form, NewFolder(), output, logs, ""))
                       Assert.Equal("0", Find(Of Label)(form, "LblEnvelopeFileCount").Text)
                   End Using
               End Sub)
        Dim volume = Path.Combine(output, "001", RocDate & "001")
        ' Only the .warc file is copied, renamed with ".ver1" before its extension; notes.txt is
        ' left out.
        Assert.Equal({"crawl.ver1.warc", "媒體封裝檔.xml"}, FilesUnder(volume))
        Assert.Equal({"crawl.ver1.warc"}, CheckEnvelope(Path.Combine(volume, "媒體封裝檔.xml")))
    End Sub

    <Fact>
    Sub FieldErrorsShowTheCodesMessageAndWriteNothing()
        Dim source = NewFolder(), output = NewFolder(), logs = NewFolder()
        File.WriteAllText(Path.Combine(source, "a.txt"), "a")
        RunSta(Sub()
                   Using form = OpenMainWindow()
                       ' With both paths blank, one box reports both missing fields together.
                       Dim blank = Click(form, "produceXML").Single()
                       Assert.Contains("「待封裝檔案路徑」不可為空白", blank)
                       Assert.Contains("「紀錄檔儲存路徑」不可為空白", blank)
                       Find(Of TextBox)(form, "txtCheckXMLPath").Text = source
                       ' A log path differing from the source only by a trailing backslash is
                       ' still rejected as the same folder.
                       Find(Of TextBox)(form, "txtLog").Text = source & "\"
                       Assert.Equal({"「紀錄檔儲存路徑」和「待封裝檔案路徑」不能一樣"}, Click(form, "produceXML"))
                       Find(Of TextBox)(form, "txtLog").Text = logs
                       Find(Of RadioButton)(form, "rbSoftwareCert").Checked = True
                       ' The software certificate choice yields a message starting with this fixed
                       ' prefix, followed by the error's detail.
                       Assert.StartsWith("指定「智慧卡」無法讀取憑證，軟體憑證讀取異常: ", Click(form, "produceXML").Single())
                       Assert.Equal({"「儲存媒體容量大小」必須輸入正整數"}, RunCopyTab(form, source, output, logs, "0"))
                       Assert.Equal({"「紀錄檔儲存路徑」和「待封裝檔案路徑」不能一樣"}, RunCopyTab(form, source, output, source, "1"))
                   End Using
               End Sub)
        ' None of the refused actions wrote anything.
        Assert.Equal({"a.txt"}, FilesUnder(source))
        Assert.Empty(Directory.GetFileSystemEntries(output))
        Assert.Empty(Directory.GetFileSystemEntries(logs))
    End Sub
End Class
