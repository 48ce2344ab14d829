Imports fileEnveloped
Imports fileEnveloped.Untility

Public Class VerificationTests
    ''' <summary>
    ''' Index 2 is the verify tab; returns the texts of the message boxes the run opened.
    ''' </summary>
    Shared Function RunVerifyTab(form As Form, folder As String, logs As String) As List(Of String)
        Find(Of TabControl)(form, "TabControl1").SelectedIndex = 2
        Find(Of TextBox)(form, "txtCheckCopyFilePath").Text = folder
        Find(Of TextBox)(form, "txtCheckCopyFileLogPath").Text = logs
        Return Click(form, "bnStartCheckCopyFile")
    End Function

    ''' <summary>
    ''' The four counts in a fixed order, so a run's result compares as one array.
    ''' </summary>
    Shared Function Counts(form As Form) As String()
        Return {"LblMediaXMLCount", "LblCheckCopyFileCount", "LblCheckCopyFilePassCount", "LblCheckCopyFilenPassCount"}.
            Select(Function(n) Find(Of Label)(form, n).Text).ToArray()
    End Function

    <Fact>
    Sub VerifyTabChecksEveryEnvelopeFileByFile()
        Dim source = PackagingTests.NewFolder(), output = PackagingTests.NewFolder(), logs = PackagingTests.NewFolder(), checkLogs = PackagingTests.NewFolder()
        File.WriteAllText(Path.Combine(source, "a.txt"), "first file")
        Directory.CreateDirectory(Path.Combine(source, "sub"))
        File.WriteAllText(Path.Combine(source, "sub", "b.txt"), "second file")
        RunSta(Sub()
                   Using form = OpenMainWindow()
                       Find(Of TabControl)(form, "TabControl1").SelectedIndex = 2
                       ' Viewing the log before any run opens this one message instead of a log.
                       Assert.Equal({"目前無紀錄檔可檢視，請先執行封裝再檢視紀錄檔"}, Click(form, "bnCheckCopyLogTxt"))
                       ' A size of 1 with two tiny files yields one run folder holding a single
                       ' volume.
                       PackagingTests.RunCopyTab(form, source, output, logs, "1")
                       Dim volume = Directory.GetDirectories(Path.Combine(output, "001")).Single()
                       ' A non-envelope XML file and a copy of the real envelope with an extra
                       ' element inside Signature are placed beside the run folders.
                       File.WriteAllText(Path.Combine(output, "other.xml"), "<other/>")
                       Dim broken = File.ReadAllText(Path.Combine(volume, "媒體封裝檔.xml")).Replace("</Signature>", "<Extra /></Signature>")
                       File.WriteAllText(Path.Combine(output, "broken.xml"), broken)

                       Assert.Equal({"驗證完畢"}, RunVerifyTab(form, output, checkLogs))
                       ' With those files present the counts read 1, 2, 2, 0; the log names the
                       ' extra element but never other.xml.
                       Assert.Equal({"1", "2", "2", "0"}, Counts(form))
                       Dim log = File.ReadAllText(Directory.GetFiles(checkLogs).Single())
                       Assert.Contains("Extra", log)
                       Assert.DoesNotContain("other.xml", log)
                       Dim envelope As New Xml.XmlDocument With {.XmlResolver = Nothing}
                       envelope.Load(Path.Combine(volume, "媒體封裝檔.xml"))
                       ' The untouched volume envelope is also checked directly through
                       ' XmlSignatureNode.
                       Assert.True(New XmlSignatureNode(envelope.SelectSingleNode("//Signature"), New StreamProvider()).isValid)

                       ' The queued stop click ends the next run at its first file: no message
                       ' box, and start is enabled again.
                       StopDuringNextRun(form, "bnStopCheckCopyFile")
                       Assert.Empty(RunVerifyTab(form, output, checkLogs))
                       Assert.True(Find(Of Button)(form, "bnStartCheckCopyFile").Enabled)

                       ' Changing one file and deleting the other makes both references fail. The
                       ' counts become 1, 2, 0, 2, and the log gives a reason per URI.
                       File.AppendAllText(Path.Combine(volume, "sub", "b.txt"), " changed")
                       File.Delete(Path.Combine(volume, "a.txt"))
                       Assert.Equal({"驗證完畢"}, RunVerifyTab(form, output, checkLogs))
                       Assert.Equal({"1", "2", "0", "2"}, Counts(form))
                       log = File.ReadAllText(Directory.GetFiles(checkLogs).Single())
                       Assert.Contains("Reference URI : sub\b.txt  雜湊值不正確", log)
                       Assert.Contains("Reference URI : a.txt  檔案不存在", log)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Sub EnvelopeRulesFlagEachFaultyReference()
        Dim folder = PackagingTests.NewFolder()
        Directory.CreateDirectory(Path.Combine(folder, "in"))
        File.WriteAllText(Path.Combine(folder, "in", "good.txt"), "good")
        File.WriteAllText(Path.Combine(folder, "in", "changed.txt"), "changed")
        File.WriteAllText(Path.Combine(folder, "outside.txt"), "outside")
        Dim good = PackagingTests.Sha256(Path.Combine(folder, "in", "good.txt"))
        Dim envelope = Path.Combine(folder, "in", "envelope.xml")
        ' A hand-made envelope without DigestMethod or SignatureValue. Its six references cover a
        ' match, a wrong hash, a missing file, a path leaving the folder, no DigestValue and no
        ' URI.
        File.WriteAllText(envelope, "<媒體封裝檔><Signature><SignedInfo>" &
            $"<Reference URI='good.txt'><DigestValue>{good}</DigestValue></Reference>" &
            $"<Reference URI='changed.txt'><DigestValue>{good}</DigestValue></Reference>" &
            $"<Reference URI='missing.txt'><DigestValue>{good}</DigestValue></Reference>" &
            $"<Reference URI='../outside.txt'><DigestValue>{good}</DigestValue></Reference>" &
            "<Reference URI='good.txt'></Reference>" &
            $"<Reference><DigestValue>{good}</DigestValue></Reference>" &
            "</SignedInfo></Signature></媒體封裝檔>")
        Dim checked As New XMLFile(envelope)
        ' The result is a flag set; each kind of fault adds its own bit.
        Assert.Equal(XMLFile驗證結果.簽章錯誤 Or XMLFile驗證結果.外部檔案雜湊值錯誤 Or XMLFile驗證結果.外部檔案遺失 Or XMLFile驗證結果.外部檔案不符規定,
                     checked.xMLFile驗證結果)
        ' Messages follow reference order; the ".." path gets the same message as a missing file.
        Assert.Equal({"Reference URI : good.txt  雜湊值正確", "Reference URI : changed.txt  雜湊值不正確",
                      "Reference URI : missing.txt  檔案不存在", "Reference URI : ../outside.txt  檔案不存在",
                      "Reference URI : good.txt 遺失DigestValue屬性節點", "Reference URI :  遺失URI屬性"},
                     checked.檢測簽章集合.Cast(Of XmlSignatureReference).Select(Function(r) r.Message))
        ' The hash-error list holds the mismatched file and, for the reference lacking
        ' DigestValue, its URI with a suffix appended.
        Assert.Equal({"changed.txt", "good.txt缺少DigestValue節點"}, checked.雜湊錯誤外部檔案集合.Cast(Of String))
        ' Only missing.txt is in the lost-file list; the ".." reference is not, though its message
        ' matches.
        Assert.Equal({"missing.txt"}, checked.遺失外部檔案集合.Cast(Of String))

        ' An empty URI and a "#data" fragment add no missing-file bit.
        File.WriteAllText(envelope, "<媒體封裝檔><Signature><SignedInfo>" &
            $"<Reference URI='good.txt'><DigestValue>{good}</DigestValue></Reference>" &
            $"<Reference URI=''><DigestValue>{good}</DigestValue></Reference>" &
            $"<Reference URI='#data'><DigestValue>{good}</DigestValue></Reference>" &
            "</SignedInfo></Signature></媒體封裝檔>")
        checked = New XMLFile(envelope)
        ' Masking with the flag tests that bit alone, ignoring others this partial envelope
        ' raises.
        Assert.Equal(0, checked.xMLFile驗證結果 And XMLFile驗證結果.外部檔案遺失)
        Assert.Empty(checked.遺失外部檔案集合)

        File.WriteAllText(envelope, "<other />")
        ' A well-formed file with another root gives only the not-an-envelope result.
        Assert.Equal(XMLFile驗證結果.不是封裝檔, New XMLFile(envelope).xMLFile驗證結果)
        File.WriteAllText(envelope, "<媒體封裝檔>")
        ' An unclosed root element gives the invalid-XML result instead.
        Assert.Equal(XMLFile驗證結果.不合法的XML, New XMLFile(envelope).xMLFile驗證結果)
    End Sub
End Class
