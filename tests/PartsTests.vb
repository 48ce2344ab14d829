Imports System.Reflection
Imports AxIFDMOICAALib
Imports fileEnveloped

Public Class PartsTests
    ''' <summary>Shows the form modally; the action runs once from inside its loop.</summary>
    Shared Sub ShowDialogAnd(form As Form, action As Action)
        ' The timer ticks on the UI thread inside the dialog's own message loop, since ShowDialog
        ' keeps pumping; stopping it first makes the action run only once.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   action()
                               End Sub
        timer.Start()
        ' Blocks until the form closes, so the action must close it, directly or through what it
        ' triggers.
        form.ShowDialog()
    End Sub

    <Fact>
    Sub PinDialogClosesOnEnterOrOkAndGivesTheTrimmedPin()
        RunSta(Sub()
                   ' The same dialog instance is shown twice, and PinCode is read after each
                   ' close.
                   Using pin As New frmPinCode()
                       Dim box = Find(Of TextBox)(pin, "txtPinCode")
                       ShowDialogAnd(pin, Sub()
                                              box.Text = " 1234 "
                                              ' OnKeyPress is protected, so it is called by
                                              ' reflection with Enter (character 13); the padded "
                                              ' 1234 " comes back as "1234".
                                              GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).
                                                  Invoke(box, {New KeyPressEventArgs(ChrW(13))})
                                          End Sub)
                       Assert.True(box.UseSystemPasswordChar)
                       Assert.Equal("1234", pin.PinCode)
                       ShowDialogAnd(pin, Sub()
                                              ' Whitespace alone trims to an empty PIN, and OK
                                              ' still closes the dialog.
                                              box.Text = "  "
                                              Find(Of Button)(pin, "btnOK").PerformClick()
                                          End Sub)
                       Assert.Equal("", pin.PinCode)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Sub ReportOpensMaximisedWithItsDefinitionAndDataSources()
        RunSta(Sub()
                   ' The report is built over an empty list, so only its window state, definition,
                   ' data source names and shown title are checked.
                   Using form As New report(New List(Of Untility.EnumModule.CheckFile))
                       Dim viewer = Find(Of Microsoft.Reporting.WinForms.ReportViewer)(form, "ReportViewer1")
                       Assert.Equal(FormWindowState.Maximized, form.WindowState)
                       Dim shown = ""
                       ShowDialogAnd(form, Sub()
                                               ' The viewer's first child control is read while the
                                               ' form is shown, then the form is closed to end
                                               ' ShowDialog.
                                               shown = viewer.Controls(0).Text
                                               form.Close()
                                           End Sub)
                       Assert.Equal("fileEnveloped.ReportCheck.rdlc", viewer.LocalReport.ReportEmbeddedResource)
                       Assert.Equal({"DataTable1", "DataSet1_DataTable1"}, viewer.LocalReport.DataSources.Select(Function(d) d.Name))
                       Assert.Contains("檢測報表", shown)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Sub CardControlWrapperThrowsForEachCallWithoutAControl()
        RunSta(Sub()
                   Dim util As New CertUtil()
                   ' The control is never placed on a form, so each wrapper call throws
                   ' InvalidActiveXStateException.
                   Dim ax As New AxIFDMOICAA()
                   Dim calls As New Dictionary(Of String, Action) From {
                       {"GetIDAndName", Sub() ax.GetIDAndName()}, {"VerifyPin", Sub() ax.VerifyPin("1234")},
                       {"MakeSign", Sub() ax.MakeSign("s", "d", "1234")}, {"VerifySign", Sub() ax.VerifySign("s", "d", "c")},
                       {"ExportCert", Sub() ax.ExportCert("f", 1)}, {"AboutBox", Sub() ax.AboutBox()},
                       {"MakeHash", Sub() ax.MakeHash("h", "d")}, {"ReadCertFile", Sub() ax.ReadCertFile("c")},
                       {"OCSPCheck", Sub() ax.OCSPCheck("o", "m", "r", "s")}, {"Base64EncodeFile", Sub() ax.Base64EncodeFile("f")},
                       {"Base64DecodeToFile", Sub() ax.Base64DecodeToFile("b", "f")}, {"Base64ToString", Sub() ax.Base64ToString("b")},
                       {"StringToBase64", Sub() ax.StringToBase64("s")}, {"MakeHashWithUserCert", Sub() ax.MakeHashWithUserCert("h", "d")},
                       {"MakeSignWithUserCert", Sub() ax.MakeSignWithUserCert("s", "d", "c")},
                       {"VerifySignWithUserCert", Sub() ax.VerifySignWithUserCert("s", "c", "d")}}
                   For Each name In calls.Keys
                       ' Each exception's text must name the member called, for all sixteen calls.
                       Assert.Contains(name, Assert.Throws(Of AxHost.InvalidActiveXStateException)(calls(name)).ToString())
                   Next
               End Sub)
    End Sub
End Class
