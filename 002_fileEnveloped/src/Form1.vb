' Builds and checks signed XML manifests of file hashes through a three-tab Windows Forms window.
' The first tab hashes every file under a folder into one envelope saved in that folder. The
' second copies files into numbered volume folders capped by a size in megabytes and writes one
' envelope per volume. The third finds envelope files under a folder, validates them against a DTD
' and reports the failed entries each XMLFile exposes. checkDirectory fills the shared lists
' u_arrElecEnve or _XMLFileCollection, CreateMediaEnve2 builds the SignedInfo with one Reference
' per file, and GetSignatureValue signs it with the certificate CheckCardCer picked during the
' tab's input check, so that check must run before any envelope is built. Long loops call DoEvents
' so each Stop button can set the shared _break flag that those loops poll.
Imports Com.Fennono.DigitalFilesToolKits.DataAcess
Imports fileEnveloped.Untility
Imports System.Xml
Imports System.Xml.Schema
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.Text
Public Class Form1
    ''' <summary>
    ''' Reads appSettings from the application configuration; Form1_Load uses it only to get the
    ''' "logdb" file name for the log database connection string.
    ''' </summary>
    Private Shared configurationAppSettings As New System.Configuration.AppSettingsReader

    Dim oFilePath As String = ""
    Dim saveMediaXML As String = ""
    ''' <summary>
    ''' Created fresh at the start of each run in that run's log folder. WriteLog calls in
    ''' checkDirectory, CreateMediaEnve2, copyFile and isMediaXML all go through it, so those
    ''' methods must only run after a run has set it.
    ''' </summary>
    Dim log As WriteLogFile
    ''' <summary>
    ''' Full paths of the files to envelope, appended by checkDirectory in its "*.*" and "*.warc"
    ''' modes; each run clears it first, and its count sizes the progress bar and the totals shown
    ''' afterwards.
    ''' </summary>
    Dim u_arrElecEnve As New ArrayList
    ''' <summary>
    ''' Algorithm URIs come from application settings: the C_ value for CanonicalizationMethod, S_
    ''' and D_ for the signature and digest elements, with the _256 pair used whenever isSha1 is
    ''' False.
    ''' </summary>
    Dim C_Algorithm As String = My.Settings.C_Algorithm
    Dim S_Algorithm As String = My.Settings.S_Algorithm
    Dim D_Algorithm As String = My.Settings.D_Algorithm
    Dim D_Algorithm_256 As String = My.Settings.D_Algorithm_256
    Dim S_Algorithm_256 As String = My.Settings.S_Algorithm_256
    ''' <summary>
    ''' Counts files whose hash could not be computed in the current run. CreateMediaEnve2 returns
    ''' on the first such file, and the pass count shown is the file count minus this value.
    ''' </summary>
    Dim failNumber As Integer = 0
    Dim checkFilePath As String = ""
    Dim checkCopyFileLogPath As String = ""
    Dim checkMediaXMLPath As String = ""
    Dim checkLog As String = ""
    Dim checkCopyFilePath As String = ""
    Dim envelopeCopyFilePath As String = ""
    Dim envelopeCopyFileLogPath As String = ""
    ''' <summary>
    ''' Stop flag shared by all three tabs, set by each Stop button. Loops read it after DoEvents,
    ''' and each Reset method clears it again, so a stop does not carry into the next run.
    ''' </summary>
    Dim _break As Boolean = False
    ''' <summary>
    ''' Text of the volume size box in megabytes, checked in checkEnvelopeCopyFile and set to "600"
    ''' there when blank.
    ''' </summary>
    Dim strVolumeSize As String = ""
    ''' <summary>
    ''' Output root with one trailing backslash. bnRunEnvelopeCopyFile_Click appends the three-digit
    ''' run number, so for the rest of that run it holds the run folder; checkEnvelopeCopyFile
    ''' rebuilds it from the text box before the next run.
    ''' </summary>
    Dim envelopOutputPath As String = ""
    Public checkALLFileList As New List(Of Untility.EnumModule.CheckFile)
    ''' <summary>
    ''' Chooses the certificate source: True means a smart-card certificate found by a test
    ''' signature, False means a certificate the user picks from a dialog. CheckCardCer and
    ''' GetSignatureValue both branch on it, so it must not change between the check and the
    ''' signing.
    ''' </summary>
    Dim isICcert As Boolean = True
    ''' <summary>
    ''' Base64 of the chosen certificate's raw DER bytes. It is written into X509Certificate in
    ''' every envelope and, in smart-card mode, is how GetSignatureValue finds the same certificate
    ''' again.
    ''' </summary>
    Dim u_strCardCert As String = ""
    Dim u_strPinCode As String = ""
    Dim u_nSignCnt As Integer = 0
    ''' <summary>
    ''' The certificate picked in software mode; GetSignatureValue takes its private key from here,
    ''' and smart-card mode does not set it.
    ''' </summary>
    Dim card As X509Certificate2
    ''' <summary>
    ''' Envelopes found by the verify tab's scan. checkDirectory adds an XMLFile for each file that
    ''' passes isMediaXML, and bnStartCheckCopyFile_Click clears the collection before each scan.
    ''' </summary>
    Dim _XMLFileCollection As New XMLFileCollection
    ''' <summary>
    ''' Resolver rooted at the DTDS folder, set in Form1_Load; isMediaXML hands it to the validating
    ''' reader so the DTD named in the DOCTYPE is read from that folder.
    ''' </summary>
    Private _xmlResolver As myXmlResolver

    ''' <summary>
    ''' Set from rbSha1 at the start of every run. It picks the SHA-1 or SHA-256 algorithm URIs and
    ''' digests, and in software-certificate mode also the signature hash.
    ''' </summary>
    Dim isSha1 As Boolean = False
    Dim pwd As New System.Security.SecureString
    ''' <summary>
    ''' The chosen folder also fills the save path box, because the envelope is written into the
    ''' folder being scanned.
    ''' </summary>
    Private Sub btnOpenCheckXMLFile_Click(sender As Object, e As EventArgs) Handles btnOpenCheckXMLFile.Click
        If oFolderBrowser.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtCheckXMLPath.Text = oFolderBrowser.SelectedPath
            txtSaveCheckXMLPath.Text = txtCheckXMLPath.Text
        End If
    End Sub

    Private Sub btnSaveCheckXMLFile_Click(sender As Object, e As EventArgs) Handles btnSaveCheckXMLFile.Click
        If sFolderBrowser.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtSaveCheckXMLPath.Text = sFolderBrowser.SelectedPath
        End If
    End Sub

    Private Sub btnLog_Click(sender As Object, e As EventArgs) Handles btnLog.Click
        If oFolderBrowser.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtLog.Text = oFolderBrowser.SelectedPath
        End If
    End Sub
    ''' <summary>
    ''' Attached only while a run is in progress: whenever the status label loses focus it takes
    ''' focus back. Each run detaches it at the end or on reset.
    ''' </summary>
    Private Sub labelMessage_LostFocus(sender As Object, e As EventArgs)
        Me.labelMessage1.Focus()
    End Sub
    ''' <summary>
    ''' Envelope tab run. It reads the hash choice, validates inputs and picks the certificate,
    ''' collects every file under the folder, builds one signed envelope in that folder and reports
    ''' totals. Path and start buttons are disabled for the run and enabled again at the end.
    ''' </summary>
    Private Sub produceXML_Click(sender As Object, e As EventArgs) Handles produceXML.Click
        If rbSha1.Checked = True Then
            isSha1 = True
        Else
            isSha1 = False
        End If
        ' checkEnvelope must come first because it also runs CheckCardCer, which sets
        ' u_strCardCert and, in software mode, card; signing needs both.
        If checkEnvelope() = True Then
            panelMessage.Visible = True
            u_arrElecEnve.Clear()
            failNumber = 0
            _break = False

            ' The log is created before the scan because checkDirectory writes unreadable files to
            ' it.
            log = New WriteLogFile(txtLog.Text, "")
            log.WriteLog("檢測資料夾為：" + txtCheckXMLPath.Text)
            ' "*.*" mode gathers every file under the folder into u_arrElecEnve, subfolders before
            ' each folder's own files.
            checkDirectory(txtCheckXMLPath.Text, "*.*")
            ' A stop during the scan leaves _break set; ResetEnveCheck re-enables the buttons and
            ' clears it before leaving.
            If _break = True Then
                ResetEnveCheck()
                Exit Sub
            End If
            pBarEnve.Visible = True
            ' Progress runs from 1 to the file count and steps once per hashed file; with no files,
            ' Maximum 0 pulls Minimum down to 0.
            pBarEnve.Minimum = 1
            pBarEnve.Maximum = u_arrElecEnve.Count
            pBarEnve.Value = pBarEnve.Minimum
            pBarEnve.Step = 1

            btnOpenCheckXMLFile.Enabled = False
            btnSaveCheckXMLFile.Enabled = False
            btnLog.Enabled = False
            produceXML.Enabled = False
            btnEnveStop.Enabled = True
            AddHandler labelMessage1.LostFocus, AddressOf labelMessage_LostFocus

            ' Picks the first free file name by counting up the suffix: if "..._1.xml" already
            ' exists for the same timestamp text, "..._2.xml" is tried, and so on.
            Dim intFileName As Integer = 1
            Do
                saveMediaXML = txtCheckXMLPath.Text + "\媒體封裝檔" + log.GetSysDateTime(0, 0) + "_" + intFileName.ToString + ".xml"
                If Not File.Exists(saveMediaXML) Then
                    Exit Do
                End If
                intFileName += 1
            Loop
            log.WriteLog("建立媒體封裝檔：" + saveMediaXML)

            log.WriteLog("開始計算檔案的雜湊值")
            ' The folder plus "\" is the root cut from each path to form the Reference URIs.
            ' pbType "1" makes a stop inside CreateMediaEnve2 reset this tab.
            Dim isCreated As Boolean = CreateMediaEnve2(saveMediaXML, u_arrElecEnve, txtCheckXMLPath.Text + "\", pBarEnve, "1")
            log.WriteLog("結束計算檔案的雜湊值")

            LblFileCount.Text = u_arrElecEnve.Count.ToString
            ' On failure any file at the envelope path is removed; a delete error is ignored so
            ' the failure message is still shown.
            If isCreated = False Then
                If File.Exists(saveMediaXML) Then
                    Try
                        File.Delete(saveMediaXML)
                    Catch ex As Exception

                    End Try
                End If
                LblFilePassCount.Text = "0"
                LblFilenPassCount.Text = "0"
                If rbSha256.Checked = True Then
                    log.WriteLog("封裝失敗，請確認是否有安裝.NET Framework 4.8或以上版本")
                    MessageBox.Show("封裝失敗，請確認是否有安裝.NET Framework 4.8或以上版本")
                Else
                    log.WriteLog("封裝失敗")
                    MessageBox.Show("封裝失敗")
                End If
            Else
                ' Pass count is the file count minus failNumber.
                LblFilePassCount.Text = (u_arrElecEnve.Count - failNumber).ToString
                LblFilenPassCount.Text = failNumber.ToString
                log.WriteLog("已完成媒體封裝檔")
                MessageBox.Show("封裝完畢")
            End If

            log.WriteLog(lblEnve2.Text + LblFileCount.Text)
            log.WriteLog(lblEnve3.Text + LblFilePassCount.Text)
            log.WriteLog(lblEnve4.Text + LblFilenPassCount.Text)
            log.WriteLog("==========================================================================")
            RemoveHandler labelMessage1.LostFocus, AddressOf labelMessage_LostFocus
            btnOpenCheckXMLFile.Enabled = True
            btnSaveCheckXMLFile.Enabled = True
            btnLog.Enabled = True
            produceXML.Enabled = True
            panelMessage.Visible = False
            ' log is cleared after the run, so the log viewer button reports that no log exists
            ' after this tab's runs.
            log = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Returns the envelope tab to idle after a stop: buttons back on, stop button off, flag
    ''' cleared, progress back to its minimum and the status panel hidden.
    ''' </summary>
    Private Sub ResetEnveCheck()
        btnOpenCheckXMLFile.Enabled = True
        btnSaveCheckXMLFile.Enabled = True
        btnLog.Enabled = True
        produceXML.Enabled = True
        _break = False
        pBarEnve.Value = pBarEnve.Minimum
        btnEnveStop.Enabled = False
        panelMessage.Visible = False
    End Sub
    ''' <summary>
    ''' Validates the envelope tab. Both the folder and log paths are required, they must differ,
    ''' and the folder must exist. The certificate is read only when all of these pass, so the card
    ''' prompt or picker never appears for bad paths. Errors are gathered and shown together, one
    ''' per line, and True is returned only when there are none.
    ''' </summary>
    Private Function checkEnvelope() As Boolean
        Dim strError As String = ""

        ' TrimEnd removes trailing backslashes, so "D:\in\" and "D:\in" compare equal below, and a
        ' share path keeps its leading "\\".
        txtCheckXMLPath.Text = txtCheckXMLPath.Text.TrimEnd("\"c)
        txtSaveCheckXMLPath.Text = txtSaveCheckXMLPath.Text.TrimEnd("\"c)
        txtLog.Text = txtLog.Text.TrimEnd("\"c)
        If txtCheckXMLPath.Text = "" Then
            strError = strError + "「待封裝檔案路徑」不可為空白" + vbLf
        End If
        If txtLog.Text = "" Then
            strError = strError + "「紀錄檔儲存路徑」不可為空白" + vbLf
        End If
        If txtLog.Text = txtCheckXMLPath.Text Then
            strError = strError + "「紀錄檔儲存路徑」和「待封裝檔案路徑」不能一樣" + vbLf
        End If
        If txtCheckXMLPath.Text <> "" Then
            If Not Directory.Exists(txtCheckXMLPath.Text) Then
                strError = strError + "「待封裝檔案路徑」路徑不存在" + vbLf
            End If
        End If

        'check聲明及驗證憑證格式
        If strError = "" Then

            ' If neither certificate radio button is checked, isICcert keeps its previous value,
            ' which starts as True.
            If rbICCert.Checked Then
                isICcert = True
            ElseIf rbSoftwareCert.Checked Then
                isICcert = False
            End If
            ' CheckCardCer returns "" on success; any other text is the reason, added after a
            ' fixed prefix.
            Dim strcheckMsg As String = CheckCardCer()
            If strcheckMsg <> "" Then
                strError = strError + "指定「智慧卡」無法讀取憑證，" + strcheckMsg + vbLf
            End If

        End If

        If strError <> "" Then
            ' TrimEnd(vbLf) drops the final line feed so the message box does not end with a blank
            ' line.
            MessageBox.Show(strError.TrimEnd(vbLf))
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Walks subfolders first, then this folder's files. With "*.*" or "*.warc" it collects file
    ''' paths into u_arrElecEnve, skipping files whose extension is exactly ".db" (case-sensitive).
    ''' With any other pattern it treats matching files as envelopes and adds those passing
    ''' isMediaXML to _XMLFileCollection. Returns True if this folder had files, otherwise the last
    ''' subfolder's result; a stop returns False and leaves _break set, so every level above stops too
    ''' and the caller resets its own tab.
    ''' </summary>
    Public Function checkDirectory(path As String, strResearch As String) As Boolean
        Dim chkRes As Boolean = False
        Dim p As New DirectoryInfo(path)
        Dim directoryList() As DirectoryInfo = p.GetDirectories()
        For i As Integer = 0 To directoryList.Length - 1
            chkRes = checkDirectory(directoryList(i).FullName, strResearch)
            If _break = True Then
                Exit Function
            End If
        Next
        Dim fileList() As FileInfo = p.GetFiles(strResearch)
        For i As Integer = 0 To fileList.Length - 1
            Dim strFileName As String = fileList(i).FullName

            ' DoEvents keeps the window responsive and lets a Stop click set _break before the
            ' next check.
            System.Windows.Forms.Application.DoEvents()
            If strResearch = "*.*" Or strResearch = "*.warc" Then

                Try
                    Dim checkFile As New FileInfo(strFileName)
                    If checkFile.Extension <> ".db" Then
                        u_arrElecEnve.Add(strFileName)
                    End If
                Catch ex As Exception
                    log.WriteLog(strFileName + "讀檔有問題")
                End Try

            Else
                ' Only files that load, have the expected root element and pass DTD validation
                ' become XMLFile entries; isMediaXML logs validation errors, and other rejects are
                ' skipped without a message.
                If isMediaXML(fileList(i).FullName) Then
                    System.Windows.Forms.Application.DoEvents()
                    labelMessage1.Text = fileList(i).FullName
                    panelMessage.Update()

                    Dim xmlFile As New XMLFile(fileList(i).FullName)
                    _XMLFileCollection.Add(xmlFile)

                    If _break = True Then
                        Exit Function
                    End If
                End If
            End If
            ' Marks that this folder had at least one matching file, which becomes the return
            ' value.
            chkRes = True
            If _break = True Then
                Exit Function
            End If
        Next

        Return chkRes
    End Function
    ''' <summary>
    ''' Streams the envelope with XmlTextWriter. It writes SignedInfo using S_Algorithm and
    ''' D_Algorithm with one Reference per file, an empty SignatureValue, and the certificate in
    ''' KeyInfo. It then reloads the file, signs the SignedInfo element's outer XML, fills
    ''' SignatureValue and saves. An empty signature returns False without saving the signed
    ''' document.
    ''' </summary>
    Function CreateMediaEnve(strMediaEnve As String, arrElecEnve As ArrayList, strRemovePath As String, ByRef pb As ProgressBar) As Boolean
        Dim writer As XmlTextWriter = New XmlTextWriter(strMediaEnve, Encoding.GetEncoding("UTF-8"))
        writer.Formatting = Formatting.Indented
        writer.Indentation = 4

        writer.WriteStartDocument()
        writer.WriteStartElement("媒體封裝檔")
        writer.WriteStartElement("Signature")
        writer.WriteStartElement("SignedInfo")
        writer.WriteStartElement("CanonicalizationMethod")
        writer.WriteAttributeString("Algorithm", C_Algorithm)
        writer.WriteEndElement()
        writer.WriteStartElement("SignatureMethod")
        writer.WriteAttributeString("Algorithm", S_Algorithm)
        writer.WriteEndElement()

        Dim myUtil As New Untility.Utility()
        For i = 0 To arrElecEnve.Count - 1
            System.Windows.Forms.Application.DoEvents()

            Dim sfileName As String = arrElecEnve(i).ToString
            ' URIs are paths relative to strRemovePath: root "D:\in\" and file "D:\in\a.pdf" give
            ' "a.pdf". Unlike CreateMediaEnve2, no separator normalization is done here.
            Dim strSFile As String = sfileName.Replace(strRemovePath, "")

            Try
                writer.WriteStartElement("Reference")
                writer.WriteAttributeString("URI", strSFile)

                writer.WriteStartElement("DigestMethod")
                writer.WriteAttributeString("Algorithm", D_Algorithm)
                writer.WriteEndElement()
                ' DigestValue is opened before hashing, so the hash text goes straight inside it.
                ' The Reference is closed even when the hash is empty, and only then is the
                ' failure reported.
                writer.WriteStartElement("DigestValue")

                Dim FileHash As String = myUtil.GetFileHash(sfileName, D_Algorithm)
                writer.WriteString(FileHash)
                writer.WriteEndElement()

                writer.WriteEndElement()
                If FileHash = "" Then
                    log.WriteLog(sfileName + "的FileHash計算失敗！")
                    failNumber += 1
                    Return False
                End If
            Catch ex As Exception
                log.WriteLog(sfileName + "的FileHash計算失敗！")
                failNumber += 1
                Return False
            End Try
            ' Progress advances only after a file hashes successfully.
            pb.PerformStep()

            If _break = True Then
                ResetEnveCheck()
                Exit Function
            End If
        Next


        ' Closes SignedInfo after the last Reference. SignatureValue is written empty as a
        ' placeholder that is filled after signing.
        writer.WriteEndElement() 'SignedInfo
        writer.WriteStartElement("SignatureValue")
        writer.WriteString("")
        writer.WriteEndElement() 'SignatureValue
        writer.WriteStartElement("KeyInfo")
        writer.WriteStartElement("X509Data")
        writer.WriteStartElement("X509Certificate")
        writer.WriteString(u_strCardCert)

        writer.WriteEndElement() 'X509Certificate
        writer.WriteEndElement() 'X509Data
        writer.WriteEndElement() 'KeyInfo
        writer.WriteEndElement() 'Signature
        writer.WriteEndElement() '媒體封裝檔
        writer.Flush()
        writer.Close()
        'Compute the signature value by using SignedInfo element node.

        Dim XmlDocument As XmlDocument = New XmlDocument
        ' With no resolver, the reload does not try to fetch external resources.
        XmlDocument.XmlResolver = Nothing
        XmlDocument.Load(strMediaEnve)
        Dim nodelist As XmlNodeList = Nothing
        Dim signatureValue As String = ""

        ' The first SignedInfo element's outer XML is the text that gets signed.
        nodelist = XmlDocument.GetElementsByTagName("SignedInfo")
        If (Not nodelist Is Nothing) Then
            signatureValue = GetSignatureValue(nodelist(0).OuterXml)
        End If

        nodelist = XmlDocument.GetElementsByTagName("SignatureValue")
        If (Not nodelist Is Nothing) Then
            nodelist(0).InnerText = signatureValue
        End If

        ' The document is saved again only when signing produced a value.
        If signatureValue <> "" Then
            XmlDocument.Save(strMediaEnve)
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Builds the envelope as an XmlDocument whose DOCTYPE names 104_ermedia_utf8.dtd, adds one
    ''' Reference per file with its digest, signs SignedInfo, appends SignatureValue and KeyInfo,
    ''' and saves. Nothing reaches disk unless every file hashes and signing succeeds. A hash or
    ''' signing failure returns False. A stop also returns False, after resetting the tab chosen by
    ''' pbType: "1" for the envelope tab, any other value for the copy tab.
    ''' </summary>
    Function CreateMediaEnve2(strMediaEnve As String, arrElecEnve As ArrayList, strRemovePath As String, ByRef pb As ProgressBar, pbType As String) As Boolean
        Dim xmlstr As String = "<?xml version='1.0' encoding='utf-8'?>"
        ' The DOCTYPE is only declared. With XmlResolver set to Nothing the DTD is not read here;
        ' the DTDS folder matters only when isMediaXML validates.
        xmlstr = xmlstr + "<!DOCTYPE 媒體封裝檔 SYSTEM '104_ermedia_utf8.dtd'[]>"
        xmlstr = xmlstr + "<媒體封裝檔></媒體封裝檔>"
        Dim XmlDocument As XmlDocument = New XmlDocument
        XmlDocument.XmlResolver = Nothing
        XmlDocument.LoadXml(xmlstr)

        ' The elements are created now but assembled after the loop, so that signature holds only
        ' SignedInfo at signing time.
        Dim signature As XmlElement = XmlDocument.CreateElement("Signature")
        Dim signedInfo As XmlElement = XmlDocument.CreateElement("SignedInfo")
        Dim canonicalizationMethod As XmlElement = XmlDocument.CreateElement("CanonicalizationMethod")
        canonicalizationMethod.SetAttribute("Algorithm", C_Algorithm)
        Dim signatureMethod As XmlElement = XmlDocument.CreateElement("SignatureMethod")
        ' The SHA-1 radio button selects S_Algorithm and D_Algorithm; otherwise the _256 settings
        ' are used.
        If isSha1 = True Then
            signatureMethod.SetAttribute("Algorithm", S_Algorithm)
        Else
            signatureMethod.SetAttribute("Algorithm", S_Algorithm_256)
        End If
        signedInfo.AppendChild(canonicalizationMethod)
        signedInfo.AppendChild(signatureMethod)

        Dim myUtil As New Untility.Utility()
        For i = 0 To arrElecEnve.Count - 1
            System.Windows.Forms.Application.DoEvents()

            Dim sfileName As String = arrElecEnve(i).ToString
            ' URIs are relative to strRemovePath. Example: root "D:\in\" and file
            ' "D:\in\sub\a.pdf" give "sub\a.pdf". Replace removes every occurrence of the root
            ' text, not only the leading one. Both are taken with "\" as the separator, as on Windows.
            Dim strSFile As String = sfileName.Replace(Path.DirectorySeparatorChar, "\"c).Replace(strRemovePath.Replace(Path.DirectorySeparatorChar, "\"c), "")
            ' The status label shows the current file. panelMessage.Update repaints it at once,
            ' because the loop yields to the message queue only at DoEvents.
            labelMessage1.Text = sfileName
            panelMessage.Update()

            Try
                Dim reference As XmlElement = XmlDocument.CreateElement("Reference")
                reference.SetAttribute("URI", strSFile)
                Dim digestMethod As XmlElement = XmlDocument.CreateElement("DigestMethod")
                If isSha1 = True Then
                    digestMethod.SetAttribute("Algorithm", D_Algorithm)
                Else
                    digestMethod.SetAttribute("Algorithm", D_Algorithm_256)
                End If
                Dim digestValue As XmlElement = XmlDocument.CreateElement("DigestValue")
                ' An empty hash counts as failure; the Reference is never appended and the method
                ' returns False at once.
                Dim FileHash As String
                If isSha1 = True Then
                    FileHash = myUtil.GetFileHash(sfileName, D_Algorithm)
                Else
                    FileHash = myUtil.GetFileHash(sfileName, D_Algorithm_256)
                End If
                digestValue.InnerText = FileHash
                If FileHash = "" Then
                    log.WriteLog(sfileName + "的FileHash計算失敗！")
                    failNumber += 1
                    Return False
                End If
                ' Child order is DigestMethod then DigestValue. getMediaXMLFileInfo reads the
                ' digest as the Reference's last child, so this order must hold.
                reference.AppendChild(digestMethod)
                reference.AppendChild(digestValue)
                signedInfo.AppendChild(reference)
            Catch ex As Exception
                log.WriteLog(sfileName + "的FileHash計算失敗！")
                failNumber += 1
                Return False
            End Try
            ' One progress step per file hashed.
            pb.PerformStep()

            ' The stop check runs after each file. Exit Function returns the default False, and
            ' the reset for the calling tab is done here rather than by the caller.
            If _break = True Then
                If pbType = "1" Then
                    ResetEnveCheck()
                Else
                    ResetEnvelopeCopyFile()
                End If
                Exit Function

            End If
        Next

        ' At this point signature contains only SignedInfo, so signature.InnerXml is exactly
        ' SignedInfo's outer XML. SignatureValue and KeyInfo are appended afterwards and stay
        ' outside the signed text.
        signature.AppendChild(signedInfo)

        Dim signatureValueNode As XmlElement = XmlDocument.CreateElement("SignatureValue")

        Dim signatureValue As String = GetSignatureValue(signature.InnerXml)
        ' An empty string is GetSignatureValue's failure result; the method logs it and returns
        ' without saving anything.
        Select Case signatureValue
            Case ""
                log.WriteLog("SignatureValue錯誤")
                Return False
            Case Else
                signatureValueNode.InnerText = signatureValue
        End Select

        Dim KeyInfo As XmlElement = XmlDocument.CreateElement("KeyInfo")
        Dim X509Data As XmlElement = XmlDocument.CreateElement("X509Data")
        Dim X509Certificate As XmlElement = XmlDocument.CreateElement("X509Certificate")
        ' The certificate text is u_strCardCert as set by CheckCardCer.
        X509Certificate.InnerText = u_strCardCert
        X509Data.AppendChild(X509Certificate)
        KeyInfo.AppendChild(X509Data)

        signature.AppendChild(signatureValueNode)
        signature.AppendChild(KeyInfo)

        ' Signature becomes the single child of the root element.
        XmlDocument.DocumentElement.AppendChild(signature)

        ' XmlDocument.Save writes using the encoding named in the declaration, here utf-8.
        XmlDocument.Save(strMediaEnve)

        Return True

    End Function
    Private Sub bnCheckFilePath_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub bnCheckMediaXMLPath_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub bnCheckLog_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub bnStartCheck_Click(sender As Object, e As EventArgs)

    End Sub
    Private Function checkFileBefore() As Boolean

    End Function
    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' This only sets the flag; the running loop notices it at its next check after DoEvents.
    ''' </summary>
    Private Sub btnEnveStop_Click(sender As Object, e As EventArgs) Handles btnEnveStop.Click
        _break = True
    End Sub

    ''' <summary>
    ''' Points DTD lookups at the DTDS folder and sets the log database connection from the "logdb"
    ''' setting. It shows a warning in labErrorMsg if the envelope DTD file is missing. When a
    ''' command-line argument is given, it opens tab index 1 with both source path boxes filled from
    ''' that argument.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AppSettings.DTDPath = Windows.Forms.Application.StartupPath & "\DTDS"
        _xmlResolver = New myXmlResolver(Application.StartupPath & "\DTDS")

        Dim strDBLPath As String = System.Windows.Forms.Application.StartupPath + "\Datas"
        Dim logPath As String = strDBLPath + "\" + DirectCast(configurationAppSettings.GetValue("logdb", GetType(String)), String)
        configuration.連結方式 = configuration.ConnectionType.ADODB
        configuration.連結字串 = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + logPath + ";User ID=Admin;Password="
        ' Only the file's presence is checked here; a missing file makes isMediaXML's validation
        ' fail later.
        If Not System.IO.File.Exists(Windows.Forms.Application.StartupPath & "\DTDS\104_ermedia_utf8.dtd") Then
            Me.labErrorMsg.Text = "104_ermedia_utf8.dtd不存在，會影響驗證"
        End If
        ' A command-line argument also switches the copy run to "*.warc" files and ".ver1.warc"
        ' copy names in bnRunEnvelopeCopyFile_Click.
        If My.Application.CommandLineArgs.Count > 0 Then
            Me.TabControl1.SelectedIndex = 1
            Me.txtCheckXMLPath.Text = My.Application.CommandLineArgs.Item(0)
            Me.txtEnvelopeCopyFilePath.Text = My.Application.CommandLineArgs.Item(0)
        End If
    End Sub

    ''' <summary>
    ''' Opens the report form modally over checkALLFileList.
    ''' </summary>
    Private Sub btnCheckReport_Click(sender As Object, e As EventArgs)
        Dim reportForm As New report(checkALLFileList)
        reportForm.ShowDialog()
    End Sub

    Private Sub btnCheckStop_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub ResetCheckFile()

    End Sub
    Private Sub bnCheckLogTxt_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Returns the copy tab to idle after a stop: buttons back on, flag cleared, progress reset,
    ''' focus handler detached and status panel hidden.
    ''' </summary>
    Private Sub ResetEnvelopeCopyFile()
        bnEnvelopeCopyFilePath.Enabled = True
        bnEnvelopOutputPath.Enabled = True
        bnEnvelopeCopyFileLog.Enabled = True
        bnRunEnvelopeCopyFile.Enabled = True

        bnRunEnvelopeCopyFile.Enabled = True
        bnStopEnvelopeCopyFile.Enabled = False
        _break = False
        pBarEnveCopyFile.Value = pBarEnveCopyFile.Minimum
        RemoveHandler labelMessage1.LostFocus, AddressOf labelMessage_LostFocus

        panelMessage.Visible = False
    End Sub
    ''' <summary>
    ''' Copy tab run. It creates a numbered run folder under the output path, collects the source
    ''' files, and copies them into volume subfolders so each volume's byte total stays within the
    ''' limit. It then writes one signed envelope per volume, hashing the copies rather than the
    ''' sources.
    ''' </summary>
    Private Sub bnRunEnvelopeCopyFile_Click(sender As Object, e As EventArgs) Handles bnRunEnvelopeCopyFile.Click
        If rbSha1.Checked = True Then
            isSha1 = True
        Else
            isSha1 = False
        End If
        If checkEnvelopeCopyFile() = True Then
            panelMessage.Visible = True

            bnEnvelopeCopyFilePath.Enabled = False
            bnEnvelopOutputPath.Enabled = False
            bnEnvelopeCopyFileLog.Enabled = False
            bnRunEnvelopeCopyFile.Enabled = False
            bnStopEnvelopeCopyFile.Enabled = True
            _break = False
            failNumber = 0
            ' Sizes use decimal megabytes: "600" gives 600 * 1000 * 1000 = 600,000,000 bytes. CLng
            ' relies on the text having passed checkEnvelopeCopyFile.
            Dim volumeByteSize As Long = CLng(strVolumeSize) * 1000 * 1000
            Dim volumeTmpByteSize As Long = 0
            Dim fileByteSize As Long = 0
            Dim volumeSerNo As Integer = 1
            Dim OutputFilePath As String = ""

            Dim utiler As New Utility
            Dim strLogFileDate As String = utiler.GetSysDateTime(0, 0)
            Dim serNo As Integer = 1
            Dim serNoStr As String = ""
            log = New WriteLogFile(envelopeCopyFileLogPath, "")

            log.WriteLog("檢測資料夾為：" + envelopeCopyFilePath)
            ' Run folder: the first free three-digit number after the output path. "D:\out\"
            ' becomes "D:\out\001", or "D:\out\002" if 001 already exists. The path already ends
            ' in "\", so the number names a folder inside it.
            While Directory.Exists(envelopOutputPath + serNo.ToString().PadLeft(3, "0"))
                serNo = serNo + 1
            End While
            serNoStr = serNo.ToString().PadLeft(3, "0")
            envelopOutputPath += serNoStr
            Directory.CreateDirectory(envelopOutputPath)
            log.WriteLog("建立本次封裝資料夾，路徑為：" & envelopOutputPath)
            ' Volume folders are the run folder plus the timestamp text and a three-digit volume
            ' number, starting at 001.
            OutputFilePath = envelopOutputPath + "\" + strLogFileDate + volumeSerNo.ToString.PadLeft(3, "0")
            Directory.CreateDirectory(OutputFilePath)
            log.WriteLog("建立第" & volumeSerNo.ToString & "個Volume，路徑為：" & OutputFilePath)

            u_arrElecEnve.Clear()
            Dim searchExtension As String = "*.*"
            ' In command-line mode only .warc files are gathered.
            If My.Application.CommandLineArgs.Count > 0 Then
                searchExtension = "*.warc"
            End If
            checkDirectory(envelopeCopyFilePath, searchExtension)
            If _break = True Then
                ResetEnvelopeCopyFile()
                Exit Sub
            End If
            log.WriteLog("檔案總數：" + u_arrElecEnve.Count.ToString())
            pBarEnveCopyFile.Visible = True
            pBarEnveCopyFile.Minimum = 1
            pBarEnveCopyFile.Maximum = u_arrElecEnve.Count
            pBarEnveCopyFile.Value = pBarEnveCopyFile.Minimum
            pBarEnveCopyFile.Step = 1
            AddHandler labelMessage1.LostFocus, AddressOf labelMessage_LostFocus

            Dim arrElecEnve As New ArrayList
            Dim arrElecOutputEnve As New ArrayList
            Dim chk As Boolean = True
            ' Greedy packing in source order. With 600 MB and files of 400, 300 and 250 MB, the
            ' first fits. The second would make 700, so volume 1 is enveloped with one file and
            ' volume 2 starts with the 300 MB file. The third makes 550 and joins it, and volume 2
            ' is enveloped after the loop.
            For i = 0 To u_arrElecEnve.Count - 1
                System.Windows.Forms.Application.DoEvents()
                Dim fioInfo As New FileInfo(u_arrElecEnve.Item(i))
                fileByteSize = fioInfo.Length
                ' A file larger than the limit still goes into a volume on its own. If it comes
                ' first, volume 1 is enveloped with no Reference entries before the file moves to
                ' volume 2.
                If volumeTmpByteSize + fileByteSize > volumeByteSize Then
                    log.WriteLog("建立媒體封裝檔：" & OutputFilePath + "\媒體封裝檔.xml")
                    log.WriteLog("開始計算檔案的雜湊值")
                    ' The volume folder is the URI root, so each URI is a path inside that volume,
                    ' such as "sub\a.pdf".
                    chk = CreateMediaEnve2(OutputFilePath + "\媒體封裝檔.xml", arrElecEnve, OutputFilePath + "\", pBarEnveCopyFile, "2")
                    ' If a volume fails, its envelope path is removed and the loop stops with chk
                    ' False; the file being handled at that point is not copied.
                    If chk = False Then
                        If File.Exists(OutputFilePath + "\媒體封裝檔.xml") Then
                            File.Delete(OutputFilePath + "\媒體封裝檔.xml")
                        End If
                        Exit For
                    End If
                    log.WriteLog("檔案總數：" + arrElecEnve.Count.ToString())
                    log.WriteLog("結束計算檔案的雜湊值")

                    log.WriteLog("已完成媒體封裝檔")

                    volumeSerNo = volumeSerNo + 1
                    OutputFilePath = envelopOutputPath + "\" + strLogFileDate + volumeSerNo.ToString.PadLeft(3, "0")
                    Directory.CreateDirectory(OutputFilePath)
                    log.WriteLog("建立第" & volumeSerNo.ToString & "個Volume，路徑為：" & OutputFilePath)
                    volumeTmpByteSize = 0
                    arrElecEnve.Clear()
                    Dim destfileName As String = ""
                    If My.Application.CommandLineArgs.Count > 0 Then
                        ' Command-line mode renames copies: "site.warc" becomes "site.ver1.warc".
                        ' Replace acts on every ".warc" in the name.
                        destfileName = OutputFilePath + "\" + fioInfo.Name.Replace(".warc", ".ver1.warc")
                    Else
                        destfileName = OutputFilePath + "\" + fioInfo.Name
                    End If
                    ' copyFile returns "" on failure. That file is then neither counted nor sized,
                    ' so it shows up in the copy-fail count.
                    Dim fileNewfullName As String = copyFile(u_arrElecEnve.Item(i), destfileName)
                    If fileNewfullName <> "" Then
                        arrElecEnve.Add(fileNewfullName)
                        volumeTmpByteSize = volumeTmpByteSize + fileByteSize
                        arrElecOutputEnve.Add(u_arrElecEnve.Item(i))
                    End If

                    If _break = True Then
                        ResetEnvelopeCopyFile()
                        Exit Sub
                    End If
                Else
                    Dim destfileName As String = ""
                    If My.Application.CommandLineArgs.Count > 0 Then
                        destfileName = OutputFilePath + "\" + fioInfo.Name.Replace(".warc", ".ver1.warc")
                    Else
                        destfileName = OutputFilePath + "\" + fioInfo.Name
                    End If
                    Dim fileNewfullName As String = copyFile(u_arrElecEnve.Item(i), destfileName)
                    If fileNewfullName <> "" Then
                        arrElecEnve.Add(fileNewfullName)
                        volumeTmpByteSize = volumeTmpByteSize + fileByteSize
                        arrElecOutputEnve.Add(u_arrElecEnve.Item(i))
                    End If
                End If
                ' One step per source file, on top of the steps CreateMediaEnve2 takes while
                ' hashing a volume.
                pBarEnveCopyFile.PerformStep()
                If _break = True Then
                    ResetEnvelopeCopyFile()
                    Exit Sub

                End If
            Next
            ' After the loop, the last partly filled volume gets its envelope, unless an earlier
            ' volume failed or nothing was copied into it.
            If chk = True Then
                If arrElecEnve.Count <> 0 Then
                    If _break = True Then
                        ResetEnvelopeCopyFile()
                        Exit Sub
                    End If
                    log.WriteLog("建立媒體封裝檔：" & OutputFilePath + "\媒體封裝檔.xml")
                    chk = CreateMediaEnve2(OutputFilePath + "\媒體封裝檔.xml", arrElecEnve, OutputFilePath + "\", pBarEnveCopyFile, "2")
                    If chk = True Then
                        log.WriteLog("檔案總數：" + arrElecEnve.Count.ToString())
                        log.WriteLog("結束計算檔案的雜湊值")

                        log.WriteLog("已完成媒體封裝檔")
                    Else
                        If File.Exists(OutputFilePath + "\媒體封裝檔.xml") Then
                            File.Delete(OutputFilePath + "\媒體封裝檔.xml")
                        End If
                    End If
                End If

            End If
            LblEnvelopeFileCount.Text = u_arrElecEnve.Count.ToString
            LblEnvelopeCopyFileCount.Text = arrElecOutputEnve.Count.ToString
            ' Copy failures are the source count minus the copied count.
            LblEnvelopeCopyFailFileCount.Text = u_arrElecEnve.Count - arrElecOutputEnve.Count
            If chk = True Then
                ' Pass count is the copied count minus failNumber.
                LblEnvelopeFilePassCount.Text = (arrElecOutputEnve.Count - failNumber).ToString
                LblEnvelopeFilenPassCount.Text = failNumber.ToString
                MessageBox.Show("封裝完成")
            Else
                LblEnvelopeFilePassCount.Text = "0"
                LblEnvelopeFilenPassCount.Text = "0"

                If rbSha256.Checked = True Then
                    MessageBox.Show("封裝失敗，1：若作業為Window XP，請確認是否有安裝.NET Framework 4.8或以上版本。2：請確認HiCOS卡片管理工具是否為最新版本。")
                Else
                    MessageBox.Show("封裝失敗")
                End If
            End If

            bnEnvelopeCopyFilePath.Enabled = True
            bnEnvelopOutputPath.Enabled = True
            bnEnvelopeCopyFileLog.Enabled = True
            bnRunEnvelopeCopyFile.Enabled = True


            log.WriteLog(lblEnveCopyFile2.Text + LblEnvelopeFileCount.Text)
            log.WriteLog(lblEnveCopyFile3.Text + LblEnvelopeCopyFileCount.Text)
            log.WriteLog(lblEnveCopyFile4.Text + LblEnvelopeFilePassCount.Text)
            log.WriteLog(lblEnveCopyFile5.Text + LblEnvelopeFilenPassCount.Text)
            log.WriteLog(lblEnveCopyFile6.Text + LblEnvelopeCopyFailFileCount.Text)
            panelMessage.Visible = False
            RemoveHandler labelMessage1.LostFocus, AddressOf labelMessage_LostFocus
            log.WriteLog("==========================================================================")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Copies one source file into a volume, recreating its subfolder path below
    ''' envelopeCopyFilePath under the destination folder. It returns the new path, or "" after
    ''' logging any exception. File.Copy here does not overwrite, so an existing target also gives
    ''' "".
    ''' </summary>
    Private Function copyFile(oFilePath As String, dFilePath As String) As String
        Try

            Dim checkFile As New FileInfo(oFilePath)
            ' Relative folder: strip the source root, then the "\name" tail. "D:\in\sub\x\a.pdf"
            ' with root "D:\in\" gives "sub\x". A file directly in the root leaves "a.pdf", which
            ' equals the name and becomes "".
            Dim reOutputFilePath As String = oFilePath.Replace(Path.DirectorySeparatorChar, "\"c).Replace(envelopeCopyFilePath.Replace(Path.DirectorySeparatorChar, "\"c), "").Replace("\" + checkFile.Name, "")
            If reOutputFilePath = checkFile.Name Then
                reOutputFilePath = ""
            End If
            Dim arrfilePath As String() = reOutputFilePath.Split("\")
            ' The destination folder is dFilePath without "\" plus its file name. The copy keeps
            ' the destination's file name, so a ".ver1.warc" rename carries through.
            checkFile = New FileInfo(dFilePath)
            Dim tmpOutputPath As String = dFilePath.Replace("\" + checkFile.Name, "")
            Dim tmpCreateFilePath As String = ""
            If reOutputFilePath <> "" Then
                ' Creates each level in turn, so "sub\x" yields "<volume>\sub" and then
                ' "<volume>\sub\x".
                For i As Integer = 0 To arrfilePath.Length - 1
                    If Not Directory.Exists(tmpOutputPath + "\" + arrfilePath(i)) Then
                        Directory.CreateDirectory(tmpOutputPath + "\" + arrfilePath(i))
                    End If
                    tmpOutputPath = tmpOutputPath + "\" + arrfilePath(i)
                Next
            End If
            File.Copy(oFilePath, tmpOutputPath + "\" + checkFile.Name)
            Return tmpOutputPath + "\" + checkFile.Name
        Catch ex As System.Exception
            log.WriteLog("處理「執行封裝」過程發生錯誤，錯誤訊息：" + ex.Message + "，堆疊追蹤：" + ex.StackTrace)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Gives the source, log and output paths exactly one trailing "\", so an empty box becomes
    ''' "\", which is what the blank checks test for. It then checks that the paths differ, checks
    ''' the volume size and, only if all of that passed, reads the certificate.
    ''' </summary>
    Private Function checkEnvelopeCopyFile() As Boolean
        Dim strError As String = ""
        envelopeCopyFilePath = txtEnvelopeCopyFilePath.Text.TrimEnd("\"c)
        envelopeCopyFilePath += "\"
        envelopeCopyFileLogPath = txtEnvelopeCopyFileLog.Text.TrimEnd("\"c)
        envelopeCopyFileLogPath += "\"
        strVolumeSize = txtVolumeSize.Text
        envelopOutputPath = txtEnvelopOutputPath.Text.TrimEnd("\"c)
        envelopOutputPath += "\"
        If envelopeCopyFilePath = "\" Then
            strError = strError + "「待封裝檔案路徑」不可為空白" + vbLf
        End If
        If envelopOutputPath = "\" Then
            strError = strError + "「複本檔案產出路徑」不可為空白" + vbLf
        End If
        If envelopeCopyFileLogPath = "\" Then
            strError = strError + "「紀錄檔儲存路徑」不可為空白" + vbLf
        End If
        If (envelopeCopyFilePath = "\") Then
            strError = strError + "「待封裝檔案路徑」不可為空白" + vbLf
        End If

        If envelopeCopyFilePath = envelopOutputPath Then
            strError = strError + "「待封裝檔案路徑」和「複本檔案產出路徑」不能一樣" + vbLf
        End If
        If (envelopeCopyFileLogPath = envelopeCopyFilePath) Then
            strError = strError + "「紀錄檔儲存路徑」和「待封裝檔案路徑」不能一樣" + vbLf
        End If
        Dim myUtil As New Utility
        ' A blank size is filled with 600 in both the text box and the field instead of being
        ' rejected.
        If (strVolumeSize = "") Then
            txtVolumeSize.Text = "600"
            strVolumeSize = "600"
        Else
            If Not myUtil.CheckNumber(strVolumeSize) Then
                strError = strError + "「儲存媒體容量大小」必須輸入正整數" + vbLf
            End If
        End If
        If strError = "" Then
            If rbICCert2.Checked Then
                isICcert = True
            ElseIf rbSoftwareCert2.Checked Then
                isICcert = False
            End If
            Dim strcheckMsg As String = CheckCardCer()
            If strcheckMsg <> "" Then
                strError = strError + "指定「智慧卡」無法讀取憑證，" + strcheckMsg + vbLf
            End If
        End If

        If strError <> "" Then
            MessageBox.Show(strError.TrimEnd(vbLf))
            Return False
        End If
        Return True
    End Function

    Private Sub bnEnvelopeCopyFilePath_Click(sender As Object, e As EventArgs) Handles bnEnvelopeCopyFilePath.Click
        If oFolderBrowser.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtEnvelopeCopyFilePath.Text = oFolderBrowser.SelectedPath
        End If
    End Sub

    Private Sub bnEnvelopeCopyFileLog_Click(sender As Object, e As EventArgs) Handles bnEnvelopeCopyFileLog.Click
        If oFolderBrowser.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtEnvelopeCopyFileLog.Text = oFolderBrowser.SelectedPath
        End If
    End Sub

    Private Sub bnEnvelopOutputPath_Click(sender As Object, e As EventArgs) Handles bnEnvelopOutputPath.Click
        If oFolderBrowser.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtEnvelopOutputPath.Text = oFolderBrowser.SelectedPath
        End If
    End Sub
    Private Sub bnStopEnvelopeCopyFile_Click(sender As Object, e As EventArgs) Handles bnStopEnvelopeCopyFile.Click
        _break = True
    End Sub

    Private Sub GroupBox2_Enter(sender As Object, e As EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub bnCheckCopyFilePath_Click(sender As Object, e As EventArgs) Handles bnCheckCopyFilePath.Click
        If oFolderBrowser.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtCheckCopyFilePath.Text = oFolderBrowser.SelectedPath
        End If
    End Sub

    Private Sub bnCheckCopyFileLogPath_Click(sender As Object, e As EventArgs) Handles bnCheckCopyFileLogPath.Click
        If oFolderBrowser.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtCheckCopyFileLogPath.Text = oFolderBrowser.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Verify tab run. It finds envelope files under the folder, then reads each XMLFile's result
    ''' flags and logs and counts the entries of 檢測簽章集合 whose isValid is False. This method computes
    ''' no hashes itself; the results come from the XMLFile objects built during the scan.
    ''' </summary>
    Private Sub bnStartCheckCopyFile_Click(sender As Object, e As EventArgs) Handles bnStartCheckCopyFile.Click
        If rbSha1.Checked = True Then
            isSha1 = True
        Else
            isSha1 = False
        End If
        If checkCopyFileBefore() = True Then
            panelMessage.Visible = True

            u_arrElecEnve.Clear()
            log = New WriteLogFile(checkCopyFileLogPath, "")
            Dim utiler As New Utility

            Dim intMediaXmlFileCount As Integer = 0
            Dim intCheckSignFailedCount As Integer = 0
            Dim intCheckFileCount As Integer = 0
            Dim intCheckXMLFileFailedCount As Integer = 0
            Dim intXMLFileCount As Integer = 0


            bnCheckCopyFilePath.Enabled = False
            bnCheckCopyFileLogPath.Enabled = False
            bnStartCheckCopyFile.Enabled = False
            bnStopCheckCopyFile.Enabled = True

            _XMLFileCollection.Clear()
            _break = False
            log.WriteLog("開始進行檔案雜湊值驗證")
            log.WriteLog("搜尋媒體封裝檔")
            ' "*.xml" mode: checkDirectory adds only envelopes that pass isMediaXML to
            ' _XMLFileCollection.
            checkDirectory(checkCopyFilePath, "*.xml")
            If _break = True Then
                ResetCheckCopyFile()
                Exit Sub
            End If


            log.WriteLog("媒體封裝檔數量：" & _XMLFileCollection.Count.ToString & "個")


            pBarCheckCopy.Visible = True
            ' The bar runs from 0 to the envelope count, one step per envelope.
            pBarCheckCopy.Minimum = 0
            pBarCheckCopy.Maximum = _XMLFileCollection.Count
            pBarCheckCopy.Value = 0
            pBarCheckCopy.Step = 1

            AddHandler labelMessage1.LostFocus, AddressOf labelMessage_LostFocus
            For i As Integer = 0 To _XMLFileCollection.Count - 1
                System.Windows.Forms.Application.DoEvents()

                log.WriteLog("第[" & i + 1 & "]媒體封裝檔，檔名：" & _XMLFileCollection.Item(i).fileName)
                ' Per-envelope counters restart here; intCheckFileCount and
                ' intCheckXMLFileFailedCount keep the run totals.
                intMediaXmlFileCount = 0
                intCheckSignFailedCount = 0
                ' Flags are tested in order: 不是封裝檔 first, then 不合法的XML. Entries are counted only
                ' when the 無錯誤 bit is clear and 簽章錯誤 is set, so a file with several flags is
                ' logged under the first that matches.
                If (_XMLFileCollection.Item(i).xMLFile驗證結果 And EnumModule.XMLFile驗證結果.不是封裝檔) = EnumModule.XMLFile驗證結果.不是封裝檔 Then
                    log.WriteLog(_XMLFileCollection.Item(i).fileName + "不是封裝檔")
                ElseIf (_XMLFileCollection.Item(i).xMLFile驗證結果 And EnumModule.XMLFile驗證結果.不合法的XML) = EnumModule.XMLFile驗證結果.不合法的XML Then
                    log.WriteLog(_XMLFileCollection.Item(i).fileName + "不合法的XML")

                ElseIf (_XMLFileCollection.Item(i).xMLFile驗證結果 And EnumModule.XMLFile驗證結果.無錯誤) = 0 Then
                    If (_XMLFileCollection.Item(i).xMLFile驗證結果 And EnumModule.XMLFile驗證結果.簽章錯誤) = EnumModule.XMLFile驗證結果.簽章錯誤 Then
                        For j As Integer = 0 To _XMLFileCollection.Item(i).檢測簽章集合.Count - 1
                            If _XMLFileCollection.Item(i).檢測簽章集合(j).isValid = False Then
                                log.WriteLog(_XMLFileCollection.Item(i).檢測簽章集合(j).Message)
                                intMediaXmlFileCount += 1
                                intCheckXMLFileFailedCount += 1
                            End If
                        Next
                        If _break = True Then
                            ResetCheckCopyFile()
                            Exit Sub
                        End If
                    End If
                End If
                ' Every envelope's entry count adds to the total, including envelopes logged under
                ' the first two flags, whose entries are not counted as failures.
                intCheckFileCount += _XMLFileCollection.Item(i).檢測簽章集合.Count
                log.WriteLog("檢測檔案數量：" & _XMLFileCollection.Item(i).檢測簽章集合.Count.ToString())
                log.WriteLog("比對檔案雜湊值成功數量：" & (_XMLFileCollection.Item(i).檢測簽章集合.Count - intMediaXmlFileCount).ToString())
                log.WriteLog("比對檔案雜湊值失敗數量：" & intMediaXmlFileCount.ToString())

                log.WriteLog("----------------------------------------------------------------------")
                pBarCheckCopy.PerformStep()

                If _break = True Then
                    ResetCheckCopyFile()
                    Exit Sub
                End If
            Next
            RemoveHandler labelMessage1.LostFocus, AddressOf labelMessage_LostFocus
            LblMediaXMLCount.Text = _XMLFileCollection.Count.ToString()
            LblCheckCopyFileCount.Text = intCheckFileCount.ToString()
            ' Total pass is total entries minus total failures.
            LblCheckCopyFilePassCount.Text = (intCheckFileCount - intCheckXMLFileFailedCount).ToString()
            LblCheckCopyFilenPassCount.Text = intCheckXMLFileFailedCount.ToString()

            log.WriteLog("檢測媒體封裝檔數量：" & LblMediaXMLCount.Text)
            log.WriteLog("比對檔案雜湊值總成功數量：" & LblCheckCopyFilePassCount.Text)
            log.WriteLog("比對檔案雜湊值總失敗數量：" & LblCheckCopyFilenPassCount.Text)
            log.WriteLog("完成檔案驗證")
            panelMessage.Visible = False
            bnCheckCopyFilePath.Enabled = True
            bnCheckCopyFileLogPath.Enabled = True
            bnStartCheckCopyFile.Enabled = True
            bnStopCheckCopyFile.Enabled = False
            MessageBox.Show("驗證完畢")

            log.WriteLog("============================================================================================")
        End If
    End Sub
    ''' <summary>
    ''' Collects the URI attribute and the text of the last child of every Reference element, which
    ''' CreateMediaEnve2 makes the DigestValue. It loads without a resolver, so the DTD is not
    ''' fetched. Assigning to the function name builds the returned list.
    ''' </summary>
    Private Function getMediaXMLFileInfo(filePath As String) As ArrayList
        Dim XmlDocument As XmlDocument = New XmlDocument
        XmlDocument.XmlResolver = Nothing
        XmlDocument.Load(filePath)
        Dim fileHashInfo As New EnumModule.FileHashInfo
        getMediaXMLFileInfo = New ArrayList()
        Dim nodes As XmlNodeList = XmlDocument.GetElementsByTagName("Reference")
        For i = 0 To nodes.Count - 1
            fileHashInfo.FileName = nodes.Item(i).Attributes("URI").Value.ToString
            fileHashInfo.Hash = nodes.Item(i).LastChild.InnerText
            getMediaXMLFileInfo.Add(fileHashInfo)
        Next
    End Function
    ''' <summary>
    ''' Works in two passes. First, a plain load with no resolver checks that the file parses and
    ''' that the root element is 媒體封裝檔, quietly returning False otherwise. Then the file is reloaded
    ''' through a DTD-validating reader using _xmlResolver; any validation error throws, is logged,
    ''' and gives False.
    ''' </summary>
    Private Function isMediaXML(filePath As String) As Boolean
        Dim XmlDocument As XmlDocument = New XmlDocument
        XmlDocument.XmlResolver = Nothing
        Try
            XmlDocument.Load(filePath)
            If XmlDocument.DocumentElement.Name <> "媒體封裝檔" Then
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
        Dim XReader As XmlReader
        XmlDocument.PreserveWhitespace = True
        Dim xrs As XmlReaderSettings = New XmlReaderSettings()
        xrs.XmlResolver = _xmlResolver
        xrs.IgnoreWhitespace = True
        xrs.ValidationType = ValidationType.DTD
        ' ProhibitDtd False lets the reader process the DOCTYPE; with ValidationType.DTD, content
        ' that breaks the DTD raises an exception during Load.
        xrs.ProhibitDtd = False
        XReader = XmlReader.Create(filePath, xrs)
        Try
            XmlDocument.Load(XReader)
            Return True
        Catch ex As Exception
            log.WriteLog(ex.Message)
            Return False
        Finally
            ' Closing in Finally releases the file on both outcomes.
            XReader.Close()
        End Try

    End Function
    ''' <summary>
    ''' Validates the verify tab: both paths are required and must differ. No certificate is needed
    ''' for verifying.
    ''' </summary>
    Private Function checkCopyFileBefore() As Boolean
        Dim strError As String = ""

        checkCopyFilePath = txtCheckCopyFilePath.Text.TrimEnd("\"c)
        checkCopyFileLogPath = txtCheckCopyFileLogPath.Text.TrimEnd("\"c)

        If (checkCopyFilePath = "") Then
            strError = strError + "「待檢測檔案路徑」不可為空白" + vbLf
        End If
        If (checkCopyFileLogPath = "") Then
            strError = strError + "「紀錄檔儲存路徑」不可為空白" + vbLf
        End If
        If (checkCopyFileLogPath = checkCopyFilePath) Then
            strError = strError + "「紀錄檔儲存路徑」和「待檢測檔案路徑」不能一樣" + vbLf
        End If

        If strError <> "" Then
            MessageBox.Show(strError.TrimEnd(vbLf))
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns the verify tab to idle after a stop: buttons back on, flag cleared, progress reset
    ''' and focus handler detached.
    ''' </summary>
    Private Sub ResetCheckCopyFile()
        bnCheckCopyFilePath.Enabled = True
        bnCheckCopyFileLogPath.Enabled = True
        bnStartCheckCopyFile.Enabled = True
        bnStopCheckCopyFile.Enabled = False
        _break = False
        pBarCheckCopy.Value = pBarCheckCopy.Minimum
        RemoveHandler labelMessage1.LostFocus, AddressOf labelMessage_LostFocus
    End Sub
    Private Sub bnStopCheckCopyFile_Click(sender As Object, e As EventArgs) Handles bnStopCheckCopyFile.Click
        _break = True
    End Sub

    ''' <summary>
    ''' Opens the log of the run still held in log with its default application. The envelope tab
    ''' clears log after each run, so only the copy and verify runs leave one to open.
    ''' </summary>
    Private Sub bnCheckCopyLogTxt_Click(sender As Object, e As EventArgs) Handles bnCheckCopyLogTxt.Click
        If log Is Nothing OrElse log.LogFileName = "" OrElse Not File.Exists(log.LogFileName) Then
            MessageBox.Show("目前無紀錄檔可檢視，請先執行封裝再檢視紀錄檔")
        Else
            System.Diagnostics.Process.Start(log.LogFileName)
        End If
    End Sub

    ''' <summary>
    ''' Entering a tab clears its inputs, counters and progress, but only when that tab's start
    ''' button is enabled, so a running job's fields are left alone.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

        If TabControl1.SelectedIndex = 0 Then
            If produceXML.Enabled Then
                txtCheckXMLPath.Text = ""
                txtSaveCheckXMLPath.Text = ""
                txtLog.Text = ""
                LblFileCount.Text = ""
                LblFilePassCount.Text = ""
                LblFilenPassCount.Text = ""
                pBarEnve.Value = pBarEnve.Minimum
            End If

        ElseIf TabControl1.SelectedIndex = 1 Then
            If bnRunEnvelopeCopyFile.Enabled Then
                txtEnvelopeCopyFilePath.Text = ""
                txtEnvelopOutputPath.Text = ""
                txtEnvelopeCopyFileLog.Text = ""
                txtVolumeSize.Text = ""
                LblEnvelopeFileCount.Text = ""
                LblEnvelopeCopyFileCount.Text = ""
                LblEnvelopeCopyFailFileCount.Text = ""
                LblEnvelopeFilePassCount.Text = ""
                LblEnvelopeFilenPassCount.Text = ""
                pBarEnveCopyFile.Value = pBarEnveCopyFile.Minimum
            End If
        ElseIf TabControl1.SelectedIndex = 2 Then
            If bnStartCheckCopyFile.Enabled Then
                txtCheckCopyFilePath.Text = ""
                txtCheckCopyFileLogPath.Text = ""

                LblMediaXMLCount.Text = ""
                LblCheckCopyFileCount.Text = ""
                LblCheckCopyFilePassCount.Text = ""
                LblCheckCopyFilenPassCount.Text = ""
                pBarCheckCopy.Value = pBarCheckCopy.Minimum
            End If
        End If
    End Sub
    ''' <summary>
    ''' Chooses the signing certificate and stores it as Base64 in u_strCardCert. It returns "" on
    ''' success or a message for the caller's error list.
    ''' </summary>
    Private Function CheckCardCer() As String
        If isICcert Then
            Try
                Dim store As New X509Store(StoreName.My)
                store.Open(OpenFlags.ReadOnly)
                Dim certs As X509Certificate2Collection = store.Certificates
                Dim c As X509Certificate2 = Nothing

                ' 真正探測卡片是否存在以及 PIN 碼是否輸入正確的關鍵：
                Dim testData As Byte() = Encoding.Default.GetBytes("123")
                ' Each personal-store certificate with a private key is tried in store order. The
                ' first whose test signature verifies against its own public key is chosen.
                ' Signing may need the card and its PIN, and a failure or cancel moves on to the
                ' next certificate.
                For Each cert In certs
                    If Not cert.HasPrivateKey Then Continue For

                    Dim rsa As RSA = Nothing
                    Try
                        ' 若卡片未插入，這裡會立刻拋出 Exception 被 catch 捕捉
                        rsa = cert.GetRSAPrivateKey()
                    Catch exCalc As Exception
                        Debug.WriteLine("[LOG] 無法讀取憑證私鑰 (跳過): " & exCalc.Message)
                        Continue For
                    End Try

                    If rsa Is Nothing Then Continue For

                    ' 等待使用者輸入 PIN
                    Try
                        Debug.WriteLine("[LOG] 準備以 .NET 4.8 CNG 架構執行實體卡測試簽章")
                        ' The probe always uses SHA-256 with PKCS#1 v1.5 padding, whatever isSha1
                        ' says; only whether signing and verification succeed matters, and the
                        ' signature is discarded.
                        Dim signBytes As Byte() = rsa.SignData(testData, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)
                        Dim pubRsa As RSA = cert.GetRSAPublicKey()
                        If pubRsa IsNot Nothing AndAlso pubRsa.VerifyData(testData, signBytes, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1) Then
                            c = cert
                            Exit For
                        End If
                    Catch exVerify As Exception
                        Debug.WriteLine("[LOG] 憑證測試失敗 (非當前卡片或取消PIN): " & exVerify.Message)
                    End Try
                Next

                store.Close()

                If c Is Nothing Then
                    Return "在憑證存放區無法找到對應目前插入卡片的憑證，或 PIN 碼驗證失敗！"
                End If

                ' card is not set in this mode; GetSignatureValue finds the certificate again by
                ' comparing its Base64 with u_strCardCert.
                u_strCardCert = Convert.ToBase64String(c.RawData)
                Return ""

            Catch e As Exception
                Debug.WriteLine("[LOG] CheckCardCer 例外捕捉: " & e.ToString())
                Return "智慧卡讀取發生異常: " & e.Message
            End Try
        Else
            Try
                Dim store As New X509Store(StoreName.My)
                store.Open(OpenFlags.ReadOnly)

                Dim allCerts As X509Certificate2Collection = store.Certificates
                ' The dialog lists every personal-store certificate and allows one choice.
                ' Cancelling yields an empty collection, which leads to the error message below.
                Dim selected As X509Certificate2Collection =
                    X509Certificate2UI.SelectFromCollection(
                        allCerts,
                        "憑證清單",
                        "選擇要使用的憑證",
                        X509SelectionFlag.SingleSelection)
                Dim c As X509Certificate2 = Nothing
                If selected.Count > 0 Then
                    c = selected(0)
                End If

                ' 有抓到憑證才更新 u_strCardCert
                If Not c Is Nothing Then
                    u_strCardCert = Convert.ToBase64String(c.RawData)
                    card = c
                Else
                    Return "未選擇軟體憑證"
                End If

                store.Close()
            Catch e As Exception
                Return "軟體憑證讀取異常: " & e.Message
            End Try
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Canonicalizes the given SignedInfo XML with Utility.GetCanonicalXML, signs its UTF-8 bytes
    ''' with RSA and PKCS#1 v1.5 padding, and returns the result as Base64. Any failure is written
    ''' to debug output and returns "", which both envelope builders treat as failure.
    ''' </summary>
    Private Function GetSignatureValue(argSignedInfo As String) As String
        Dim myUtil As New Utility

        Dim argCanonicalizedXML As String = myUtil.GetCanonicalXML(argSignedInfo)

        Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(argCanonicalizedXML)

        ' Smart-card mode signs with the certificate that CheckCardCer chose and wrote into
        ' u_strCardCert, taken again from the personal store. It always hashes with SHA-256 whatever
        ' isSha1 says; only the software branch follows isSha1.
        If isICcert = True Then
            Try
                Dim store As New X509Store(StoreName.My)
                store.Open(OpenFlags.ReadOnly)
                Dim allCerts As X509Certificate2Collection = store.Certificates
                Dim cardSignCer As X509Certificate2 = Nothing

                For Each cer In allCerts
                    ' A certificate matches only if it has a private key and its raw bytes in
                    ' Base64 equal u_strCardCert; one whose key cannot be opened is skipped.
                    If Not cer.HasPrivateKey OrElse Convert.ToBase64String(cer.RawData) <> u_strCardCert Then Continue For
                    Dim rsaTest As RSA = Nothing
                    Try
                        rsaTest = cer.GetRSAPrivateKey()
                    Catch
                        Continue For
                    End Try
                    If rsaTest IsNot Nothing Then
                        cardSignCer = cer
                        Exit For
                    End If
                Next
                store.Close()

                If cardSignCer Is Nothing Then
                    Debug.WriteLine("[LOG] 錯誤: 找不到包含私鑰的 HiCOS 智慧卡憑證")
                    Return ""
                End If

                Dim rsa As RSA = cardSignCer.GetRSAPrivateKey()
                If rsa Is Nothing Then
                    Debug.WriteLine("[LOG] 錯誤: 無法讀取智慧卡私鑰結構")
                    Return ""
                End If

                Debug.WriteLine("[LOG] GetSignatureValue: 準備以 .NET 4.8 現代化架構執行實體卡簽章")
                Return Convert.ToBase64String(rsa.SignData(data, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1))
            Catch e As Exception
                Debug.WriteLine("[LOG] GetSignatureValue 實體卡簽章例外發生: " & e.ToString())
                Return ""
            End Try
        Else
            Try
                ' Software mode signs with the private key of card from the picker, and the hash
                ' follows isSha1.
                Dim rsa As RSA = card.GetRSAPrivateKey()
                If rsa Is Nothing Then
                    Debug.WriteLine("[LOG] 錯誤: 無法取得軟體憑證私鑰")
                    Return ""
                End If
                Dim sign As Byte()
                If isSha1 = True Then
                    sign = rsa.SignData(data, HashAlgorithmName.SHA1, RSASignaturePadding.Pkcs1)
                Else
                    sign = rsa.SignData(data, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)
                End If

                Return Convert.ToBase64String(sign)
            Catch e As Exception
                Debug.WriteLine("[LOG] GetSignatureValue 軟體憑證簽章例外發生: " & e.ToString())
                Return ""
            End Try
        End If
    End Function

    Private Sub rbSha256_CheckedChanged(sender As Object, e As EventArgs) Handles rbSha256.CheckedChanged

    End Sub
End Class
