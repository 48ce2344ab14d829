<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSaveCheckXMLFile = New System.Windows.Forms.Button()
        Me.btnOpenCheckXMLFile = New System.Windows.Forms.Button()
        Me.txtSaveCheckXMLPath = New System.Windows.Forms.TextBox()
        Me.txtCheckXMLPath = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.PictureBox23 = New System.Windows.Forms.PictureBox()
        Me.produceXML = New System.Windows.Forms.Button()
        Me.oFolderBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.sFolderBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.rbSoftwareCert = New System.Windows.Forms.RadioButton()
        Me.rbICCert = New System.Windows.Forms.RadioButton()
        Me.btnEnveStop = New System.Windows.Forms.Button()
        Me.lblEnve5 = New System.Windows.Forms.Label()
        Me.pBarEnve = New System.Windows.Forms.ProgressBar()
        Me.GroupBoxEnve = New System.Windows.Forms.GroupBox()
        Me.LblFilenPassCount = New System.Windows.Forms.Label()
        Me.LblFilePassCount = New System.Windows.Forms.Label()
        Me.LblFileCount = New System.Windows.Forms.Label()
        Me.lblEnve4 = New System.Windows.Forms.Label()
        Me.lblEnve3 = New System.Windows.Forms.Label()
        Me.lblEnve2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnLog = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbSoftwareCert2 = New System.Windows.Forms.RadioButton()
        Me.rbICCert2 = New System.Windows.Forms.RadioButton()
        Me.bnEnvelopOutputPath = New System.Windows.Forms.Button()
        Me.txtEnvelopOutputPath = New System.Windows.Forms.TextBox()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.txtVolumeSize = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.bnStopEnvelopeCopyFile = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pBarEnveCopyFile = New System.Windows.Forms.ProgressBar()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LblEnvelopeCopyFailFileCount = New System.Windows.Forms.Label()
        Me.lblEnveCopyFile6 = New System.Windows.Forms.Label()
        Me.LblEnvelopeCopyFileCount = New System.Windows.Forms.Label()
        Me.lblEnveCopyFile3 = New System.Windows.Forms.Label()
        Me.LblEnvelopeFilenPassCount = New System.Windows.Forms.Label()
        Me.LblEnvelopeFilePassCount = New System.Windows.Forms.Label()
        Me.LblEnvelopeFileCount = New System.Windows.Forms.Label()
        Me.lblEnveCopyFile5 = New System.Windows.Forms.Label()
        Me.lblEnveCopyFile4 = New System.Windows.Forms.Label()
        Me.lblEnveCopyFile2 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.bnEnvelopeCopyFileLog = New System.Windows.Forms.Button()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.txtEnvelopeCopyFileLog = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.bnRunEnvelopeCopyFile = New System.Windows.Forms.Button()
        Me.bnEnvelopeCopyFilePath = New System.Windows.Forms.Button()
        Me.txtEnvelopeCopyFilePath = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.bnCheckCopyFileLogPath = New System.Windows.Forms.Button()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.txtCheckCopyFileLogPath = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.bnCheckCopyFilePath = New System.Windows.Forms.Button()
        Me.txtCheckCopyFilePath = New System.Windows.Forms.TextBox()
        Me.bnCheckCopyLogTxt = New System.Windows.Forms.Button()
        Me.bnStopCheckCopyFile = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pBarCheckCopy = New System.Windows.Forms.ProgressBar()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LblMediaXMLCount = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LblCheckCopyFilenPassCount = New System.Windows.Forms.Label()
        Me.LblCheckCopyFilePassCount = New System.Windows.Forms.Label()
        Me.LblCheckCopyFileCount = New System.Windows.Forms.Label()
        Me.lblCheckCopyFile4 = New System.Windows.Forms.Label()
        Me.lblCheckCopyFile3 = New System.Windows.Forms.Label()
        Me.lblCheckCopyFile2 = New System.Windows.Forms.Label()
        Me.bnStartCheckCopyFile = New System.Windows.Forms.Button()
        Me.oFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.lblCheck2 = New System.Windows.Forms.Label()
        Me.lblCheck3 = New System.Windows.Forms.Label()
        Me.lblCheck4 = New System.Windows.Forms.Label()
        Me.LblCheckFileCount = New System.Windows.Forms.Label()
        Me.LblCheckFilePassCount = New System.Windows.Forms.Label()
        Me.LblCheckFilenPassCount = New System.Windows.Forms.Label()
        Me.labErrorMsg = New System.Windows.Forms.Label()
        Me.panelMessage = New System.Windows.Forms.Panel()
        Me.pictureBoxLogo2 = New System.Windows.Forms.PictureBox()
        Me.buttonBreak = New System.Windows.Forms.Button()
        Me.labelMessage2 = New System.Windows.Forms.Label()
        Me.labelMessage1 = New System.Windows.Forms.Label()
        Me.rbSha1 = New System.Windows.Forms.RadioButton()
        Me.rbSha256 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox23, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxEnve.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.panelMessage.SuspendLayout()
        CType(Me.pictureBoxLogo2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(-2, -1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(641, 18)
        Me.Panel1.TabIndex = 0
        '
        'btnSaveCheckXMLFile
        '
        Me.btnSaveCheckXMLFile.Location = New System.Drawing.Point(499, 324)
        Me.btnSaveCheckXMLFile.Name = "btnSaveCheckXMLFile"
        Me.btnSaveCheckXMLFile.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveCheckXMLFile.TabIndex = 21
        Me.btnSaveCheckXMLFile.Text = "瀏 覽"
        Me.btnSaveCheckXMLFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnSaveCheckXMLFile.UseVisualStyleBackColor = True
        Me.btnSaveCheckXMLFile.Visible = False
        '
        'btnOpenCheckXMLFile
        '
        Me.btnOpenCheckXMLFile.Location = New System.Drawing.Point(511, 27)
        Me.btnOpenCheckXMLFile.Name = "btnOpenCheckXMLFile"
        Me.btnOpenCheckXMLFile.Size = New System.Drawing.Size(75, 23)
        Me.btnOpenCheckXMLFile.TabIndex = 22
        Me.btnOpenCheckXMLFile.Text = "瀏 覽"
        Me.btnOpenCheckXMLFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnOpenCheckXMLFile.UseVisualStyleBackColor = True
        '
        'txtSaveCheckXMLPath
        '
        Me.txtSaveCheckXMLPath.Location = New System.Drawing.Point(163, 322)
        Me.txtSaveCheckXMLPath.Name = "txtSaveCheckXMLPath"
        Me.txtSaveCheckXMLPath.Size = New System.Drawing.Size(330, 22)
        Me.txtSaveCheckXMLPath.TabIndex = 19
        Me.txtSaveCheckXMLPath.Visible = False
        '
        'txtCheckXMLPath
        '
        Me.txtCheckXMLPath.Location = New System.Drawing.Point(175, 27)
        Me.txtCheckXMLPath.Name = "txtCheckXMLPath"
        Me.txtCheckXMLPath.Size = New System.Drawing.Size(330, 22)
        Me.txtCheckXMLPath.TabIndex = 20
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.Location = New System.Drawing.Point(134, 322)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(23, 22)
        Me.PictureBox1.TabIndex = 15
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(18, 324)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 12)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "媒體封裝檔儲存路徑"
        Me.Label2.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(18, 25)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(89, 12)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "待封裝檔案路徑"
        '
        'PictureBox23
        '
        Me.PictureBox23.BackgroundImage = CType(resources.GetObject("PictureBox23.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox23.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox23.Location = New System.Drawing.Point(134, 22)
        Me.PictureBox23.Name = "PictureBox23"
        Me.PictureBox23.Size = New System.Drawing.Size(23, 22)
        Me.PictureBox23.TabIndex = 16
        Me.PictureBox23.TabStop = False
        '
        'produceXML
        '
        Me.produceXML.Location = New System.Drawing.Point(511, 160)
        Me.produceXML.Name = "produceXML"
        Me.produceXML.Size = New System.Drawing.Size(75, 24)
        Me.produceXML.TabIndex = 40
        Me.produceXML.Text = "開始封裝"
        Me.produceXML.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(12, 23)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(600, 422)
        Me.TabControl1.TabIndex = 42
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.PictureBox12)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.rbSoftwareCert)
        Me.TabPage1.Controls.Add(Me.rbICCert)
        Me.TabPage1.Controls.Add(Me.btnEnveStop)
        Me.TabPage1.Controls.Add(Me.lblEnve5)
        Me.TabPage1.Controls.Add(Me.pBarEnve)
        Me.TabPage1.Controls.Add(Me.GroupBoxEnve)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.btnLog)
        Me.TabPage1.Controls.Add(Me.PictureBox2)
        Me.TabPage1.Controls.Add(Me.txtLog)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.PictureBox23)
        Me.TabPage1.Controls.Add(Me.produceXML)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.btnSaveCheckXMLFile)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Controls.Add(Me.btnOpenCheckXMLFile)
        Me.TabPage1.Controls.Add(Me.txtCheckXMLPath)
        Me.TabPage1.Controls.Add(Me.txtSaveCheckXMLPath)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(592, 396)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "封裝"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'PictureBox12
        '
        Me.PictureBox12.BackgroundImage = CType(resources.GetObject("PictureBox12.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox12.Location = New System.Drawing.Point(134, 113)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(23, 22)
        Me.PictureBox12.TabIndex = 53
        Me.PictureBox12.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(20, 119)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 52
        Me.Label11.Text = "憑證選擇"
        '
        'rbSoftwareCert
        '
        Me.rbSoftwareCert.AutoSize = True
        Me.rbSoftwareCert.Location = New System.Drawing.Point(291, 119)
        Me.rbSoftwareCert.Name = "rbSoftwareCert"
        Me.rbSoftwareCert.Size = New System.Drawing.Size(71, 16)
        Me.rbSoftwareCert.TabIndex = 51
        Me.rbSoftwareCert.TabStop = True
        Me.rbSoftwareCert.Text = "軟體憑證"
        Me.rbSoftwareCert.UseVisualStyleBackColor = True
        '
        'rbICCert
        '
        Me.rbICCert.AutoSize = True
        Me.rbICCert.Checked = True
        Me.rbICCert.Location = New System.Drawing.Point(175, 119)
        Me.rbICCert.Name = "rbICCert"
        Me.rbICCert.Size = New System.Drawing.Size(71, 16)
        Me.rbICCert.TabIndex = 50
        Me.rbICCert.TabStop = True
        Me.rbICCert.Text = "IC卡憑證"
        Me.rbICCert.UseVisualStyleBackColor = True
        '
        'btnEnveStop
        '
        Me.btnEnveStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnveStop.Enabled = False
        Me.btnEnveStop.Location = New System.Drawing.Point(511, 203)
        Me.btnEnveStop.Name = "btnEnveStop"
        Me.btnEnveStop.Size = New System.Drawing.Size(75, 23)
        Me.btnEnveStop.TabIndex = 49
        Me.btnEnveStop.Text = "停止封裝"
        Me.btnEnveStop.UseVisualStyleBackColor = True
        '
        'lblEnve5
        '
        Me.lblEnve5.AutoSize = True
        Me.lblEnve5.Location = New System.Drawing.Point(20, 261)
        Me.lblEnve5.Name = "lblEnve5"
        Me.lblEnve5.Size = New System.Drawing.Size(53, 12)
        Me.lblEnve5.TabIndex = 48
        Me.lblEnve5.Text = "執行進度"
        '
        'pBarEnve
        '
        Me.pBarEnve.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pBarEnve.Location = New System.Drawing.Point(20, 286)
        Me.pBarEnve.Name = "pBarEnve"
        Me.pBarEnve.Size = New System.Drawing.Size(555, 23)
        Me.pBarEnve.TabIndex = 47
        '
        'GroupBoxEnve
        '
        Me.GroupBoxEnve.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxEnve.Controls.Add(Me.LblFilenPassCount)
        Me.GroupBoxEnve.Controls.Add(Me.LblFilePassCount)
        Me.GroupBoxEnve.Controls.Add(Me.LblFileCount)
        Me.GroupBoxEnve.Controls.Add(Me.lblEnve4)
        Me.GroupBoxEnve.Controls.Add(Me.lblEnve3)
        Me.GroupBoxEnve.Controls.Add(Me.lblEnve2)
        Me.GroupBoxEnve.Location = New System.Drawing.Point(22, 151)
        Me.GroupBoxEnve.Name = "GroupBoxEnve"
        Me.GroupBoxEnve.Size = New System.Drawing.Size(483, 80)
        Me.GroupBoxEnve.TabIndex = 46
        Me.GroupBoxEnve.TabStop = False
        Me.GroupBoxEnve.Text = "待執行檔案詳細資訊"
        '
        'LblFilenPassCount
        '
        Me.LblFilenPassCount.AutoSize = True
        Me.LblFilenPassCount.ForeColor = System.Drawing.Color.Blue
        Me.LblFilenPassCount.Location = New System.Drawing.Point(174, 63)
        Me.LblFilenPassCount.Name = "LblFilenPassCount"
        Me.LblFilenPassCount.Size = New System.Drawing.Size(0, 12)
        Me.LblFilenPassCount.TabIndex = 5
        '
        'LblFilePassCount
        '
        Me.LblFilePassCount.AutoSize = True
        Me.LblFilePassCount.ForeColor = System.Drawing.Color.Blue
        Me.LblFilePassCount.Location = New System.Drawing.Point(174, 43)
        Me.LblFilePassCount.Name = "LblFilePassCount"
        Me.LblFilePassCount.Size = New System.Drawing.Size(0, 12)
        Me.LblFilePassCount.TabIndex = 4
        '
        'LblFileCount
        '
        Me.LblFileCount.AutoSize = True
        Me.LblFileCount.ForeColor = System.Drawing.Color.Blue
        Me.LblFileCount.Location = New System.Drawing.Point(174, 21)
        Me.LblFileCount.Name = "LblFileCount"
        Me.LblFileCount.Size = New System.Drawing.Size(0, 12)
        Me.LblFileCount.TabIndex = 3
        '
        'lblEnve4
        '
        Me.lblEnve4.AutoSize = True
        Me.lblEnve4.Location = New System.Drawing.Point(7, 63)
        Me.lblEnve4.Name = "lblEnve4"
        Me.lblEnve4.Size = New System.Drawing.Size(152, 12)
        Me.lblEnve4.TabIndex = 2
        Me.lblEnve4.Text = "計算檔案雜湊值失敗數量 ："
        '
        'lblEnve3
        '
        Me.lblEnve3.AutoSize = True
        Me.lblEnve3.Location = New System.Drawing.Point(7, 43)
        Me.lblEnve3.Name = "lblEnve3"
        Me.lblEnve3.Size = New System.Drawing.Size(152, 12)
        Me.lblEnve3.TabIndex = 1
        Me.lblEnve3.Text = "計算檔案雜湊值成功數量 ："
        '
        'lblEnve2
        '
        Me.lblEnve2.AutoSize = True
        Me.lblEnve2.Location = New System.Drawing.Point(7, 22)
        Me.lblEnve2.Name = "lblEnve2"
        Me.lblEnve2.Size = New System.Drawing.Size(104, 12)
        Me.lblEnve2.TabIndex = 0
        Me.lblEnve2.Text = "待執行檔案數量 ："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(18, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "紀錄檔儲存路徑"
        '
        'btnLog
        '
        Me.btnLog.Location = New System.Drawing.Point(511, 68)
        Me.btnLog.Name = "btnLog"
        Me.btnLog.Size = New System.Drawing.Size(75, 23)
        Me.btnLog.TabIndex = 45
        Me.btnLog.Text = "瀏 覽"
        Me.btnLog.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnLog.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = CType(resources.GetObject("PictureBox2.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox2.Location = New System.Drawing.Point(134, 68)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(23, 22)
        Me.PictureBox2.TabIndex = 42
        Me.PictureBox2.TabStop = False
        '
        'txtLog
        '
        Me.txtLog.Location = New System.Drawing.Point(175, 68)
        Me.txtLog.Name = "txtLog"
        Me.txtLog.Size = New System.Drawing.Size(330, 22)
        Me.txtLog.TabIndex = 44
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.PictureBox3)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.rbSoftwareCert2)
        Me.TabPage3.Controls.Add(Me.rbICCert2)
        Me.TabPage3.Controls.Add(Me.bnEnvelopOutputPath)
        Me.TabPage3.Controls.Add(Me.txtEnvelopOutputPath)
        Me.TabPage3.Controls.Add(Me.PictureBox9)
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TabPage3.Controls.Add(Me.PictureBox8)
        Me.TabPage3.Controls.Add(Me.txtVolumeSize)
        Me.TabPage3.Controls.Add(Me.Label18)
        Me.TabPage3.Controls.Add(Me.Label20)
        Me.TabPage3.Controls.Add(Me.bnStopEnvelopeCopyFile)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.pBarEnveCopyFile)
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.bnEnvelopeCopyFileLog)
        Me.TabPage3.Controls.Add(Me.PictureBox6)
        Me.TabPage3.Controls.Add(Me.txtEnvelopeCopyFileLog)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.PictureBox7)
        Me.TabPage3.Controls.Add(Me.bnRunEnvelopeCopyFile)
        Me.TabPage3.Controls.Add(Me.bnEnvelopeCopyFilePath)
        Me.TabPage3.Controls.Add(Me.txtEnvelopeCopyFilePath)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(592, 396)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "封裝(建立複本)"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.BackgroundImage = CType(resources.GetObject("PictureBox3.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox3.Location = New System.Drawing.Point(132, 137)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(23, 22)
        Me.PictureBox3.TabIndex = 82
        Me.PictureBox3.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(13, 143)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 81
        Me.Label3.Text = "憑證選擇"
        '
        'rbSoftwareCert2
        '
        Me.rbSoftwareCert2.AutoSize = True
        Me.rbSoftwareCert2.Location = New System.Drawing.Point(289, 143)
        Me.rbSoftwareCert2.Name = "rbSoftwareCert2"
        Me.rbSoftwareCert2.Size = New System.Drawing.Size(71, 16)
        Me.rbSoftwareCert2.TabIndex = 80
        Me.rbSoftwareCert2.TabStop = True
        Me.rbSoftwareCert2.Text = "軟體憑證"
        Me.rbSoftwareCert2.UseVisualStyleBackColor = True
        '
        'rbICCert2
        '
        Me.rbICCert2.AutoSize = True
        Me.rbICCert2.Checked = True
        Me.rbICCert2.Location = New System.Drawing.Point(173, 143)
        Me.rbICCert2.Name = "rbICCert2"
        Me.rbICCert2.Size = New System.Drawing.Size(71, 16)
        Me.rbICCert2.TabIndex = 79
        Me.rbICCert2.TabStop = True
        Me.rbICCert2.Text = "IC卡憑證"
        Me.rbICCert2.UseVisualStyleBackColor = True
        '
        'bnEnvelopOutputPath
        '
        Me.bnEnvelopOutputPath.Location = New System.Drawing.Point(509, 67)
        Me.bnEnvelopOutputPath.Name = "bnEnvelopOutputPath"
        Me.bnEnvelopOutputPath.Size = New System.Drawing.Size(75, 23)
        Me.bnEnvelopOutputPath.TabIndex = 78
        Me.bnEnvelopOutputPath.Text = "瀏 覽"
        Me.bnEnvelopOutputPath.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.bnEnvelopOutputPath.UseVisualStyleBackColor = True
        '
        'txtEnvelopOutputPath
        '
        Me.txtEnvelopOutputPath.Location = New System.Drawing.Point(173, 68)
        Me.txtEnvelopOutputPath.Name = "txtEnvelopOutputPath"
        Me.txtEnvelopOutputPath.Size = New System.Drawing.Size(330, 22)
        Me.txtEnvelopOutputPath.TabIndex = 77
        '
        'PictureBox9
        '
        Me.PictureBox9.BackgroundImage = CType(resources.GetObject("PictureBox9.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox9.Location = New System.Drawing.Point(132, 68)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(23, 22)
        Me.PictureBox9.TabIndex = 76
        Me.PictureBox9.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(13, 72)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(101, 12)
        Me.Label17.TabIndex = 75
        Me.Label17.Text = "複本檔案產出路徑"
        '
        'PictureBox8
        '
        Me.PictureBox8.BackgroundImage = CType(resources.GetObject("PictureBox8.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox8.Location = New System.Drawing.Point(132, 176)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(23, 22)
        Me.PictureBox8.TabIndex = 74
        Me.PictureBox8.TabStop = False
        '
        'txtVolumeSize
        '
        Me.txtVolumeSize.Location = New System.Drawing.Point(173, 176)
        Me.txtVolumeSize.Name = "txtVolumeSize"
        Me.txtVolumeSize.Size = New System.Drawing.Size(68, 22)
        Me.txtVolumeSize.TabIndex = 73
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(247, 179)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(23, 12)
        Me.Label18.TabIndex = 72
        Me.Label18.Text = "MB"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(13, 179)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(101, 12)
        Me.Label20.TabIndex = 71
        Me.Label20.Text = "儲存媒體容量大小"
        '
        'bnStopEnvelopeCopyFile
        '
        Me.bnStopEnvelopeCopyFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bnStopEnvelopeCopyFile.Enabled = False
        Me.bnStopEnvelopeCopyFile.Location = New System.Drawing.Point(509, 288)
        Me.bnStopEnvelopeCopyFile.Name = "bnStopEnvelopeCopyFile"
        Me.bnStopEnvelopeCopyFile.Size = New System.Drawing.Size(75, 23)
        Me.bnStopEnvelopeCopyFile.TabIndex = 66
        Me.bnStopEnvelopeCopyFile.Text = "停止封裝"
        Me.bnStopEnvelopeCopyFile.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 341)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 65
        Me.Label7.Text = "執行進度"
        '
        'pBarEnveCopyFile
        '
        Me.pBarEnveCopyFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pBarEnveCopyFile.Location = New System.Drawing.Point(20, 358)
        Me.pBarEnveCopyFile.Name = "pBarEnveCopyFile"
        Me.pBarEnveCopyFile.Size = New System.Drawing.Size(555, 23)
        Me.pBarEnveCopyFile.TabIndex = 64
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.LblEnvelopeCopyFailFileCount)
        Me.GroupBox2.Controls.Add(Me.lblEnveCopyFile6)
        Me.GroupBox2.Controls.Add(Me.LblEnvelopeCopyFileCount)
        Me.GroupBox2.Controls.Add(Me.lblEnveCopyFile3)
        Me.GroupBox2.Controls.Add(Me.LblEnvelopeFilenPassCount)
        Me.GroupBox2.Controls.Add(Me.LblEnvelopeFilePassCount)
        Me.GroupBox2.Controls.Add(Me.LblEnvelopeFileCount)
        Me.GroupBox2.Controls.Add(Me.lblEnveCopyFile5)
        Me.GroupBox2.Controls.Add(Me.lblEnveCopyFile4)
        Me.GroupBox2.Controls.Add(Me.lblEnveCopyFile2)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 216)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(488, 109)
        Me.GroupBox2.TabIndex = 63
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "待執行檔案詳細資訊"
        '
        'LblEnvelopeCopyFailFileCount
        '
        Me.LblEnvelopeCopyFailFileCount.AutoSize = True
        Me.LblEnvelopeCopyFailFileCount.ForeColor = System.Drawing.Color.Blue
        Me.LblEnvelopeCopyFailFileCount.Location = New System.Drawing.Point(174, 54)
        Me.LblEnvelopeCopyFailFileCount.Name = "LblEnvelopeCopyFailFileCount"
        Me.LblEnvelopeCopyFailFileCount.Size = New System.Drawing.Size(0, 12)
        Me.LblEnvelopeCopyFailFileCount.TabIndex = 81
        '
        'lblEnveCopyFile6
        '
        Me.lblEnveCopyFile6.AutoSize = True
        Me.lblEnveCopyFile6.Location = New System.Drawing.Point(7, 55)
        Me.lblEnveCopyFile6.Name = "lblEnveCopyFile6"
        Me.lblEnveCopyFile6.Size = New System.Drawing.Size(116, 12)
        Me.lblEnveCopyFile6.TabIndex = 80
        Me.lblEnveCopyFile6.Text = "複製檔案失敗數量 ："
        '
        'LblEnvelopeCopyFileCount
        '
        Me.LblEnvelopeCopyFileCount.AutoSize = True
        Me.LblEnvelopeCopyFileCount.ForeColor = System.Drawing.Color.Blue
        Me.LblEnvelopeCopyFileCount.Location = New System.Drawing.Point(174, 39)
        Me.LblEnvelopeCopyFileCount.Name = "LblEnvelopeCopyFileCount"
        Me.LblEnvelopeCopyFileCount.Size = New System.Drawing.Size(0, 12)
        Me.LblEnvelopeCopyFileCount.TabIndex = 80
        '
        'lblEnveCopyFile3
        '
        Me.lblEnveCopyFile3.AutoSize = True
        Me.lblEnveCopyFile3.Location = New System.Drawing.Point(7, 39)
        Me.lblEnveCopyFile3.Name = "lblEnveCopyFile3"
        Me.lblEnveCopyFile3.Size = New System.Drawing.Size(92, 12)
        Me.lblEnveCopyFile3.TabIndex = 79
        Me.lblEnveCopyFile3.Text = "複製檔案數量 ："
        '
        'LblEnvelopeFilenPassCount
        '
        Me.LblEnvelopeFilenPassCount.AutoSize = True
        Me.LblEnvelopeFilenPassCount.ForeColor = System.Drawing.Color.Blue
        Me.LblEnvelopeFilenPassCount.Location = New System.Drawing.Point(174, 92)
        Me.LblEnvelopeFilenPassCount.Name = "LblEnvelopeFilenPassCount"
        Me.LblEnvelopeFilenPassCount.Size = New System.Drawing.Size(0, 12)
        Me.LblEnvelopeFilenPassCount.TabIndex = 5
        '
        'LblEnvelopeFilePassCount
        '
        Me.LblEnvelopeFilePassCount.AutoSize = True
        Me.LblEnvelopeFilePassCount.ForeColor = System.Drawing.Color.Blue
        Me.LblEnvelopeFilePassCount.Location = New System.Drawing.Point(174, 72)
        Me.LblEnvelopeFilePassCount.Name = "LblEnvelopeFilePassCount"
        Me.LblEnvelopeFilePassCount.Size = New System.Drawing.Size(0, 12)
        Me.LblEnvelopeFilePassCount.TabIndex = 4
        '
        'LblEnvelopeFileCount
        '
        Me.LblEnvelopeFileCount.AutoSize = True
        Me.LblEnvelopeFileCount.ForeColor = System.Drawing.Color.Blue
        Me.LblEnvelopeFileCount.Location = New System.Drawing.Point(174, 21)
        Me.LblEnvelopeFileCount.Name = "LblEnvelopeFileCount"
        Me.LblEnvelopeFileCount.Size = New System.Drawing.Size(0, 12)
        Me.LblEnvelopeFileCount.TabIndex = 3
        '
        'lblEnveCopyFile5
        '
        Me.lblEnveCopyFile5.AutoSize = True
        Me.lblEnveCopyFile5.Location = New System.Drawing.Point(7, 92)
        Me.lblEnveCopyFile5.Name = "lblEnveCopyFile5"
        Me.lblEnveCopyFile5.Size = New System.Drawing.Size(152, 12)
        Me.lblEnveCopyFile5.TabIndex = 2
        Me.lblEnveCopyFile5.Text = "計算檔案雜湊值失敗數量 ："
        '
        'lblEnveCopyFile4
        '
        Me.lblEnveCopyFile4.AutoSize = True
        Me.lblEnveCopyFile4.Location = New System.Drawing.Point(7, 72)
        Me.lblEnveCopyFile4.Name = "lblEnveCopyFile4"
        Me.lblEnveCopyFile4.Size = New System.Drawing.Size(152, 12)
        Me.lblEnveCopyFile4.TabIndex = 1
        Me.lblEnveCopyFile4.Text = "計算檔案雜湊值成功數量 ："
        '
        'lblEnveCopyFile2
        '
        Me.lblEnveCopyFile2.AutoSize = True
        Me.lblEnveCopyFile2.Location = New System.Drawing.Point(7, 22)
        Me.lblEnveCopyFile2.Name = "lblEnveCopyFile2"
        Me.lblEnveCopyFile2.Size = New System.Drawing.Size(104, 12)
        Me.lblEnveCopyFile2.TabIndex = 0
        Me.lblEnveCopyFile2.Text = "待執行檔案數量 ："
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(13, 110)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(89, 12)
        Me.Label14.TabIndex = 60
        Me.Label14.Text = "紀錄檔儲存路徑"
        '
        'bnEnvelopeCopyFileLog
        '
        Me.bnEnvelopeCopyFileLog.Location = New System.Drawing.Point(509, 105)
        Me.bnEnvelopeCopyFileLog.Name = "bnEnvelopeCopyFileLog"
        Me.bnEnvelopeCopyFileLog.Size = New System.Drawing.Size(75, 23)
        Me.bnEnvelopeCopyFileLog.TabIndex = 62
        Me.bnEnvelopeCopyFileLog.Text = "瀏 覽"
        Me.bnEnvelopeCopyFileLog.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.bnEnvelopeCopyFileLog.UseVisualStyleBackColor = True
        '
        'PictureBox6
        '
        Me.PictureBox6.BackgroundImage = CType(resources.GetObject("PictureBox6.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox6.Location = New System.Drawing.Point(132, 103)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(23, 22)
        Me.PictureBox6.TabIndex = 59
        Me.PictureBox6.TabStop = False
        '
        'txtEnvelopeCopyFileLog
        '
        Me.txtEnvelopeCopyFileLog.Location = New System.Drawing.Point(173, 103)
        Me.txtEnvelopeCopyFileLog.Name = "txtEnvelopeCopyFileLog"
        Me.txtEnvelopeCopyFileLog.Size = New System.Drawing.Size(330, 22)
        Me.txtEnvelopeCopyFileLog.TabIndex = 61
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(16, 27)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(89, 12)
        Me.Label16.TabIndex = 52
        Me.Label16.Text = "待封裝檔案路徑"
        '
        'PictureBox7
        '
        Me.PictureBox7.BackgroundImage = CType(resources.GetObject("PictureBox7.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox7.Location = New System.Drawing.Point(132, 24)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(23, 22)
        Me.PictureBox7.TabIndex = 51
        Me.PictureBox7.TabStop = False
        '
        'bnRunEnvelopeCopyFile
        '
        Me.bnRunEnvelopeCopyFile.Location = New System.Drawing.Point(509, 238)
        Me.bnRunEnvelopeCopyFile.Name = "bnRunEnvelopeCopyFile"
        Me.bnRunEnvelopeCopyFile.Size = New System.Drawing.Size(75, 24)
        Me.bnRunEnvelopeCopyFile.TabIndex = 58
        Me.bnRunEnvelopeCopyFile.Text = "開始封裝"
        Me.bnRunEnvelopeCopyFile.UseVisualStyleBackColor = True
        '
        'bnEnvelopeCopyFilePath
        '
        Me.bnEnvelopeCopyFilePath.Location = New System.Drawing.Point(509, 29)
        Me.bnEnvelopeCopyFilePath.Name = "bnEnvelopeCopyFilePath"
        Me.bnEnvelopeCopyFilePath.Size = New System.Drawing.Size(75, 23)
        Me.bnEnvelopeCopyFilePath.TabIndex = 57
        Me.bnEnvelopeCopyFilePath.Text = "瀏 覽"
        Me.bnEnvelopeCopyFilePath.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.bnEnvelopeCopyFilePath.UseVisualStyleBackColor = True
        '
        'txtEnvelopeCopyFilePath
        '
        Me.txtEnvelopeCopyFilePath.Location = New System.Drawing.Point(173, 29)
        Me.txtEnvelopeCopyFilePath.Name = "txtEnvelopeCopyFilePath"
        Me.txtEnvelopeCopyFilePath.Size = New System.Drawing.Size(330, 22)
        Me.txtEnvelopeCopyFilePath.TabIndex = 55
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label10)
        Me.TabPage4.Controls.Add(Me.Label21)
        Me.TabPage4.Controls.Add(Me.bnCheckCopyFileLogPath)
        Me.TabPage4.Controls.Add(Me.PictureBox10)
        Me.TabPage4.Controls.Add(Me.txtCheckCopyFileLogPath)
        Me.TabPage4.Controls.Add(Me.Label22)
        Me.TabPage4.Controls.Add(Me.PictureBox11)
        Me.TabPage4.Controls.Add(Me.bnCheckCopyFilePath)
        Me.TabPage4.Controls.Add(Me.txtCheckCopyFilePath)
        Me.TabPage4.Controls.Add(Me.bnCheckCopyLogTxt)
        Me.TabPage4.Controls.Add(Me.bnStopCheckCopyFile)
        Me.TabPage4.Controls.Add(Me.Button3)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.pBarCheckCopy)
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Controls.Add(Me.bnStartCheckCopyFile)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(592, 396)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "驗證"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(296, 169)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(0, 12)
        Me.Label10.TabIndex = 84
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(15, 66)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(89, 12)
        Me.Label21.TabIndex = 81
        Me.Label21.Text = "紀錄檔儲存路徑"
        '
        'bnCheckCopyFileLogPath
        '
        Me.bnCheckCopyFileLogPath.Location = New System.Drawing.Point(506, 66)
        Me.bnCheckCopyFileLogPath.Name = "bnCheckCopyFileLogPath"
        Me.bnCheckCopyFileLogPath.Size = New System.Drawing.Size(75, 23)
        Me.bnCheckCopyFileLogPath.TabIndex = 83
        Me.bnCheckCopyFileLogPath.Text = "瀏 覽"
        Me.bnCheckCopyFileLogPath.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.bnCheckCopyFileLogPath.UseVisualStyleBackColor = True
        '
        'PictureBox10
        '
        Me.PictureBox10.BackgroundImage = CType(resources.GetObject("PictureBox10.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox10.Location = New System.Drawing.Point(129, 66)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(23, 22)
        Me.PictureBox10.TabIndex = 80
        Me.PictureBox10.TabStop = False
        '
        'txtCheckCopyFileLogPath
        '
        Me.txtCheckCopyFileLogPath.Location = New System.Drawing.Point(170, 66)
        Me.txtCheckCopyFileLogPath.Name = "txtCheckCopyFileLogPath"
        Me.txtCheckCopyFileLogPath.Size = New System.Drawing.Size(330, 22)
        Me.txtCheckCopyFileLogPath.TabIndex = 82
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(13, 26)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(89, 12)
        Me.Label22.TabIndex = 74
        Me.Label22.Text = "待檢測檔案路徑"
        '
        'PictureBox11
        '
        Me.PictureBox11.BackgroundImage = CType(resources.GetObject("PictureBox11.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox11.Location = New System.Drawing.Point(129, 23)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(23, 22)
        Me.PictureBox11.TabIndex = 73
        Me.PictureBox11.TabStop = False
        '
        'bnCheckCopyFilePath
        '
        Me.bnCheckCopyFilePath.Location = New System.Drawing.Point(506, 28)
        Me.bnCheckCopyFilePath.Name = "bnCheckCopyFilePath"
        Me.bnCheckCopyFilePath.Size = New System.Drawing.Size(75, 23)
        Me.bnCheckCopyFilePath.TabIndex = 79
        Me.bnCheckCopyFilePath.Text = "瀏 覽"
        Me.bnCheckCopyFilePath.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.bnCheckCopyFilePath.UseVisualStyleBackColor = True
        '
        'txtCheckCopyFilePath
        '
        Me.txtCheckCopyFilePath.Location = New System.Drawing.Point(170, 28)
        Me.txtCheckCopyFilePath.Name = "txtCheckCopyFilePath"
        Me.txtCheckCopyFilePath.Size = New System.Drawing.Size(330, 22)
        Me.txtCheckCopyFilePath.TabIndex = 77
        '
        'bnCheckCopyLogTxt
        '
        Me.bnCheckCopyLogTxt.Location = New System.Drawing.Point(21, 306)
        Me.bnCheckCopyLogTxt.Name = "bnCheckCopyLogTxt"
        Me.bnCheckCopyLogTxt.Size = New System.Drawing.Size(101, 23)
        Me.bnCheckCopyLogTxt.TabIndex = 71
        Me.bnCheckCopyLogTxt.Text = "檢視檢測紀錄檔"
        Me.bnCheckCopyLogTxt.UseVisualStyleBackColor = True
        '
        'bnStopCheckCopyFile
        '
        Me.bnStopCheckCopyFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bnStopCheckCopyFile.Enabled = False
        Me.bnStopCheckCopyFile.Location = New System.Drawing.Point(511, 162)
        Me.bnStopCheckCopyFile.Name = "bnStopCheckCopyFile"
        Me.bnStopCheckCopyFile.Size = New System.Drawing.Size(75, 23)
        Me.bnStopCheckCopyFile.TabIndex = 70
        Me.bnStopCheckCopyFile.Text = "停止檢測"
        Me.bnStopCheckCopyFile.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(150, 306)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(101, 23)
        Me.Button3.TabIndex = 69
        Me.Button3.Text = "檢視檢測報表"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 224)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 68
        Me.Label8.Text = "檢測進度"
        '
        'pBarCheckCopy
        '
        Me.pBarCheckCopy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pBarCheckCopy.Location = New System.Drawing.Point(15, 249)
        Me.pBarCheckCopy.Name = "pBarCheckCopy"
        Me.pBarCheckCopy.Size = New System.Drawing.Size(555, 23)
        Me.pBarCheckCopy.TabIndex = 67
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.LblMediaXMLCount)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.LblCheckCopyFilenPassCount)
        Me.GroupBox3.Controls.Add(Me.LblCheckCopyFilePassCount)
        Me.GroupBox3.Controls.Add(Me.LblCheckCopyFileCount)
        Me.GroupBox3.Controls.Add(Me.lblCheckCopyFile4)
        Me.GroupBox3.Controls.Add(Me.lblCheckCopyFile3)
        Me.GroupBox3.Controls.Add(Me.lblCheckCopyFile2)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 110)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(488, 111)
        Me.GroupBox3.TabIndex = 66
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "待檢測檔案詳細資訊"
        '
        'LblMediaXMLCount
        '
        Me.LblMediaXMLCount.AutoSize = True
        Me.LblMediaXMLCount.ForeColor = System.Drawing.Color.Blue
        Me.LblMediaXMLCount.Location = New System.Drawing.Point(174, 18)
        Me.LblMediaXMLCount.Name = "LblMediaXMLCount"
        Me.LblMediaXMLCount.Size = New System.Drawing.Size(0, 12)
        Me.LblMediaXMLCount.TabIndex = 85
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(104, 12)
        Me.Label9.TabIndex = 84
        Me.Label9.Text = "媒體封裝檔數量 ："
        '
        'LblCheckCopyFilenPassCount
        '
        Me.LblCheckCopyFilenPassCount.AutoSize = True
        Me.LblCheckCopyFilenPassCount.ForeColor = System.Drawing.Color.Blue
        Me.LblCheckCopyFilenPassCount.Location = New System.Drawing.Point(174, 83)
        Me.LblCheckCopyFilenPassCount.Name = "LblCheckCopyFilenPassCount"
        Me.LblCheckCopyFilenPassCount.Size = New System.Drawing.Size(0, 12)
        Me.LblCheckCopyFilenPassCount.TabIndex = 5
        '
        'LblCheckCopyFilePassCount
        '
        Me.LblCheckCopyFilePassCount.AutoSize = True
        Me.LblCheckCopyFilePassCount.ForeColor = System.Drawing.Color.Blue
        Me.LblCheckCopyFilePassCount.Location = New System.Drawing.Point(174, 63)
        Me.LblCheckCopyFilePassCount.Name = "LblCheckCopyFilePassCount"
        Me.LblCheckCopyFilePassCount.Size = New System.Drawing.Size(0, 12)
        Me.LblCheckCopyFilePassCount.TabIndex = 4
        '
        'LblCheckCopyFileCount
        '
        Me.LblCheckCopyFileCount.AutoSize = True
        Me.LblCheckCopyFileCount.ForeColor = System.Drawing.Color.Blue
        Me.LblCheckCopyFileCount.Location = New System.Drawing.Point(174, 41)
        Me.LblCheckCopyFileCount.Name = "LblCheckCopyFileCount"
        Me.LblCheckCopyFileCount.Size = New System.Drawing.Size(0, 12)
        Me.LblCheckCopyFileCount.TabIndex = 3
        '
        'lblCheckCopyFile4
        '
        Me.lblCheckCopyFile4.AutoSize = True
        Me.lblCheckCopyFile4.Location = New System.Drawing.Point(7, 83)
        Me.lblCheckCopyFile4.Name = "lblCheckCopyFile4"
        Me.lblCheckCopyFile4.Size = New System.Drawing.Size(152, 12)
        Me.lblCheckCopyFile4.TabIndex = 2
        Me.lblCheckCopyFile4.Text = "比對檔案雜湊值失敗數量 ："
        '
        'lblCheckCopyFile3
        '
        Me.lblCheckCopyFile3.AutoSize = True
        Me.lblCheckCopyFile3.Location = New System.Drawing.Point(7, 63)
        Me.lblCheckCopyFile3.Name = "lblCheckCopyFile3"
        Me.lblCheckCopyFile3.Size = New System.Drawing.Size(152, 12)
        Me.lblCheckCopyFile3.TabIndex = 1
        Me.lblCheckCopyFile3.Text = "比對檔案雜湊值成功數量 ："
        '
        'lblCheckCopyFile2
        '
        Me.lblCheckCopyFile2.AutoSize = True
        Me.lblCheckCopyFile2.Location = New System.Drawing.Point(7, 42)
        Me.lblCheckCopyFile2.Name = "lblCheckCopyFile2"
        Me.lblCheckCopyFile2.Size = New System.Drawing.Size(104, 12)
        Me.lblCheckCopyFile2.TabIndex = 0
        Me.lblCheckCopyFile2.Text = "待比對檔案數量 ："
        '
        'bnStartCheckCopyFile
        '
        Me.bnStartCheckCopyFile.Location = New System.Drawing.Point(511, 126)
        Me.bnStartCheckCopyFile.Name = "bnStartCheckCopyFile"
        Me.bnStartCheckCopyFile.Size = New System.Drawing.Size(75, 22)
        Me.bnStartCheckCopyFile.TabIndex = 65
        Me.bnStartCheckCopyFile.Text = "開始檢測"
        Me.bnStartCheckCopyFile.UseVisualStyleBackColor = True
        '
        'oFileDialog
        '
        Me.oFileDialog.FileName = "OpenFileDialog1"
        '
        'lblCheck2
        '
        Me.lblCheck2.AutoSize = True
        Me.lblCheck2.Location = New System.Drawing.Point(7, 22)
        Me.lblCheck2.Name = "lblCheck2"
        Me.lblCheck2.Size = New System.Drawing.Size(104, 12)
        Me.lblCheck2.TabIndex = 0
        '
        'lblCheck3
        '
        Me.lblCheck3.AutoSize = True
        Me.lblCheck3.Location = New System.Drawing.Point(7, 43)
        Me.lblCheck3.Name = "lblCheck3"
        Me.lblCheck3.Size = New System.Drawing.Size(152, 12)
        Me.lblCheck3.TabIndex = 1
        '
        'lblCheck4
        '
        Me.lblCheck4.AutoSize = True
        Me.lblCheck4.Location = New System.Drawing.Point(7, 63)
        Me.lblCheck4.Name = "lblCheck4"
        Me.lblCheck4.Size = New System.Drawing.Size(152, 12)
        Me.lblCheck4.TabIndex = 2
        '
        'LblCheckFileCount
        '
        Me.LblCheckFileCount.AutoSize = True
        Me.LblCheckFileCount.ForeColor = System.Drawing.Color.Blue
        Me.LblCheckFileCount.Location = New System.Drawing.Point(174, 21)
        Me.LblCheckFileCount.Name = "LblCheckFileCount"
        Me.LblCheckFileCount.Size = New System.Drawing.Size(0, 12)
        Me.LblCheckFileCount.TabIndex = 3
        '
        'LblCheckFilePassCount
        '
        Me.LblCheckFilePassCount.AutoSize = True
        Me.LblCheckFilePassCount.ForeColor = System.Drawing.Color.Blue
        Me.LblCheckFilePassCount.Location = New System.Drawing.Point(174, 43)
        Me.LblCheckFilePassCount.Name = "LblCheckFilePassCount"
        Me.LblCheckFilePassCount.Size = New System.Drawing.Size(0, 12)
        Me.LblCheckFilePassCount.TabIndex = 4
        '
        'LblCheckFilenPassCount
        '
        Me.LblCheckFilenPassCount.AutoSize = True
        Me.LblCheckFilenPassCount.ForeColor = System.Drawing.Color.Blue
        Me.LblCheckFilenPassCount.Location = New System.Drawing.Point(174, 63)
        Me.LblCheckFilenPassCount.Name = "LblCheckFilenPassCount"
        Me.LblCheckFilenPassCount.Size = New System.Drawing.Size(0, 12)
        Me.LblCheckFilenPassCount.TabIndex = 5
        '
        'labErrorMsg
        '
        Me.labErrorMsg.AutoSize = True
        Me.labErrorMsg.ForeColor = System.Drawing.Color.Red
        Me.labErrorMsg.Location = New System.Drawing.Point(14, 453)
        Me.labErrorMsg.Name = "labErrorMsg"
        Me.labErrorMsg.Size = New System.Drawing.Size(0, 12)
        Me.labErrorMsg.TabIndex = 43
        '
        'panelMessage
        '
        Me.panelMessage.BackColor = System.Drawing.Color.Bisque
        Me.panelMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelMessage.Controls.Add(Me.pictureBoxLogo2)
        Me.panelMessage.Controls.Add(Me.buttonBreak)
        Me.panelMessage.Controls.Add(Me.labelMessage2)
        Me.panelMessage.Controls.Add(Me.labelMessage1)
        Me.panelMessage.Location = New System.Drawing.Point(163, 61)
        Me.panelMessage.Name = "panelMessage"
        Me.panelMessage.Size = New System.Drawing.Size(292, 223)
        Me.panelMessage.TabIndex = 54
        Me.panelMessage.Visible = False
        '
        'pictureBoxLogo2
        '
        Me.pictureBoxLogo2.Image = CType(resources.GetObject("pictureBoxLogo2.Image"), System.Drawing.Image)
        Me.pictureBoxLogo2.Location = New System.Drawing.Point(21, 7)
        Me.pictureBoxLogo2.Name = "pictureBoxLogo2"
        Me.pictureBoxLogo2.Size = New System.Drawing.Size(169, 72)
        Me.pictureBoxLogo2.TabIndex = 4
        Me.pictureBoxLogo2.TabStop = False
        '
        'buttonBreak
        '
        Me.buttonBreak.Location = New System.Drawing.Point(196, 23)
        Me.buttonBreak.Name = "buttonBreak"
        Me.buttonBreak.Size = New System.Drawing.Size(87, 22)
        Me.buttonBreak.TabIndex = 3
        Me.buttonBreak.Text = "中斷"
        Me.buttonBreak.UseVisualStyleBackColor = True
        Me.buttonBreak.Visible = False
        '
        'labelMessage2
        '
        Me.labelMessage2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.labelMessage2.Location = New System.Drawing.Point(34, 176)
        Me.labelMessage2.Name = "labelMessage2"
        Me.labelMessage2.Size = New System.Drawing.Size(223, 32)
        Me.labelMessage2.TabIndex = 2
        '
        'labelMessage1
        '
        Me.labelMessage1.Font = New System.Drawing.Font("新細明體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.labelMessage1.Location = New System.Drawing.Point(34, 85)
        Me.labelMessage1.Name = "labelMessage1"
        Me.labelMessage1.Size = New System.Drawing.Size(223, 83)
        Me.labelMessage1.TabIndex = 0
        '
        'rbSha1
        '
        Me.rbSha1.AutoSize = True
        Me.rbSha1.Location = New System.Drawing.Point(6, 14)
        Me.rbSha1.Name = "rbSha1"
        Me.rbSha1.Size = New System.Drawing.Size(44, 16)
        Me.rbSha1.TabIndex = 56
        Me.rbSha1.Text = "sha1"
        Me.rbSha1.UseVisualStyleBackColor = True
        Me.rbSha1.Visible = False
        '
        'rbSha256
        '
        Me.rbSha256.AutoSize = True
        Me.rbSha256.Checked = True
        Me.rbSha256.Location = New System.Drawing.Point(67, 14)
        Me.rbSha256.Name = "rbSha256"
        Me.rbSha256.Size = New System.Drawing.Size(56, 16)
        Me.rbSha256.TabIndex = 57
        Me.rbSha256.TabStop = True
        Me.rbSha256.Text = "sha256"
        Me.rbSha256.UseVisualStyleBackColor = True
        Me.rbSha256.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbSha256)
        Me.GroupBox1.Controls.Add(Me.rbSha1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 447)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(137, 33)
        Me.GroupBox1.TabIndex = 58
        Me.GroupBox1.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(639, 485)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.panelMessage)
        Me.Controls.Add(Me.labErrorMsg)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Form1"
        Me.Text = "媒體封裝及驗證工具"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox23, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxEnve.ResumeLayout(False)
        Me.GroupBoxEnve.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.panelMessage.ResumeLayout(False)
        CType(Me.pictureBoxLogo2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnSaveCheckXMLFile As Button
    Friend WithEvents btnOpenCheckXMLFile As Button
    Friend WithEvents txtSaveCheckXMLPath As TextBox
    Friend WithEvents txtCheckXMLPath As TextBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents PictureBox23 As PictureBox
    Friend WithEvents produceXML As Button
    Friend WithEvents oFolderBrowser As FolderBrowserDialog
    Friend WithEvents sFolderBrowser As FolderBrowserDialog
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents Label1 As Label
    Friend WithEvents btnLog As Button
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents txtLog As TextBox
    Friend WithEvents lblEnve5 As Label
    Friend WithEvents pBarEnve As ProgressBar
    Friend WithEvents GroupBoxEnve As GroupBox
    Friend WithEvents LblFilenPassCount As Label
    Friend WithEvents LblFilePassCount As Label
    Friend WithEvents LblFileCount As Label
    Friend WithEvents lblEnve4 As Label
    Friend WithEvents lblEnve3 As Label
    Friend WithEvents lblEnve2 As Label
    Friend WithEvents oFileDialog As OpenFileDialog
    Friend WithEvents btnEnveStop As Button
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents bnStopEnvelopeCopyFile As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents pBarEnveCopyFile As ProgressBar
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents LblEnvelopeFilenPassCount As Label
    Friend WithEvents LblEnvelopeFilePassCount As Label
    Friend WithEvents LblEnvelopeFileCount As Label
    Friend WithEvents lblEnveCopyFile5 As Label
    Friend WithEvents lblEnveCopyFile4 As Label
    Friend WithEvents lblEnveCopyFile2 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents bnEnvelopeCopyFileLog As Button
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents txtEnvelopeCopyFileLog As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents PictureBox7 As PictureBox
    Friend WithEvents bnRunEnvelopeCopyFile As Button
    Friend WithEvents bnEnvelopeCopyFilePath As Button
    Friend WithEvents txtEnvelopeCopyFilePath As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents txtVolumeSize As TextBox
    Friend WithEvents PictureBox8 As PictureBox
    Friend WithEvents Label17 As Label
    Friend WithEvents bnEnvelopOutputPath As Button
    Friend WithEvents txtEnvelopOutputPath As TextBox
    Friend WithEvents PictureBox9 As PictureBox
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents LblEnvelopeCopyFileCount As Label
    Friend WithEvents lblEnveCopyFile3 As Label
    Friend WithEvents LblEnvelopeCopyFailFileCount As Label
    Friend WithEvents lblEnveCopyFile6 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents bnCheckCopyFileLogPath As Button
    Friend WithEvents PictureBox10 As PictureBox
    Friend WithEvents txtCheckCopyFileLogPath As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents PictureBox11 As PictureBox
    Friend WithEvents bnCheckCopyFilePath As Button
    Friend WithEvents txtCheckCopyFilePath As TextBox
    Friend WithEvents bnCheckCopyLogTxt As Button
    Friend WithEvents bnStopCheckCopyFile As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents pBarCheckCopy As ProgressBar
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents LblCheckCopyFilenPassCount As Label
    Friend WithEvents LblCheckCopyFilePassCount As Label
    Friend WithEvents LblCheckCopyFileCount As Label
    Friend WithEvents lblCheckCopyFile4 As Label
    Friend WithEvents lblCheckCopyFile3 As Label
    Friend WithEvents lblCheckCopyFile2 As Label
    Friend WithEvents bnStartCheckCopyFile As Button
    Friend WithEvents Label10 As Label
    Friend WithEvents LblMediaXMLCount As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents PictureBox12 As PictureBox
    Friend WithEvents Label11 As Label
    Friend WithEvents rbSoftwareCert As RadioButton
    Friend WithEvents rbICCert As RadioButton
    Friend WithEvents lblCheck2 As Label
    Friend WithEvents lblCheck3 As Label
    Friend WithEvents lblCheck4 As Label
    Friend WithEvents LblCheckFileCount As Label
    Friend WithEvents LblCheckFilePassCount As Label
    Friend WithEvents LblCheckFilenPassCount As Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents Label3 As Label
    Friend WithEvents rbSoftwareCert2 As RadioButton
    Friend WithEvents rbICCert2 As RadioButton
    Friend WithEvents labErrorMsg As Label
    Private WithEvents panelMessage As Panel
    Private WithEvents pictureBoxLogo2 As PictureBox
    Private WithEvents buttonBreak As Button
    Private WithEvents labelMessage2 As Label
    Private WithEvents labelMessage1 As Label
    Friend WithEvents rbSha1 As RadioButton
    Friend WithEvents rbSha256 As RadioButton
    Friend WithEvents GroupBox1 As GroupBox
End Class
