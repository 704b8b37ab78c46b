<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.tmrComm = New System.Windows.Forms.Timer(Me.components)
        Me.spComm = New System.IO.Ports.SerialPort(Me.components)
        Me.ofdOpenFiler = New System.Windows.Forms.OpenFileDialog()
        Me.gbProcess = New System.Windows.Forms.GroupBox()
        Me.lblProcess08 = New System.Windows.Forms.Label()
        Me.lblProcess07 = New System.Windows.Forms.Label()
        Me.lblProcess06 = New System.Windows.Forms.Label()
        Me.lblProcess05 = New System.Windows.Forms.Label()
        Me.lblProcess04 = New System.Windows.Forms.Label()
        Me.lblProcess03 = New System.Windows.Forms.Label()
        Me.lblProcess02 = New System.Windows.Forms.Label()
        Me.lblProcess01 = New System.Windows.Forms.Label()
        Me.gbFWInfo = New System.Windows.Forms.GroupBox()
        Me.lblFWNew = New System.Windows.Forms.Label()
        Me.lblFWTo = New System.Windows.Forms.Label()
        Me.lblFWOld = New System.Windows.Forms.Label()
        Me.btnFWFileSel = New System.Windows.Forms.Button()
        Me.lblFWNewTitle = New System.Windows.Forms.Label()
        Me.lblFWOldTitle = New System.Windows.Forms.Label()
        Me.lblFWFile = New System.Windows.Forms.Label()
        Me.lblFWFileTitle = New System.Windows.Forms.Label()
        Me.staStatus = New System.Windows.Forms.StatusStrip()
        Me.lblStatus01 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblStatus02 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtInfo = New System.Windows.Forms.TextBox()
        Me.txtProcess = New System.Windows.Forms.TextBox()
        Me.btnForceUpdate = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.prgProcess = New System.Windows.Forms.ProgressBar()
        Me.cmbUpBaudRate = New System.Windows.Forms.ComboBox()
        Me.cmbCommBaudRate = New System.Windows.Forms.ComboBox()
        Me.cmbCommPort = New System.Windows.Forms.ComboBox()
        Me.lblUpBaudRateTitle = New System.Windows.Forms.Label()
        Me.lblCommBaudRateTitle = New System.Windows.Forms.Label()
        Me.lblCommPortTitle = New System.Windows.Forms.Label()
        Me.gbCommConf = New System.Windows.Forms.GroupBox()
        Me.btnDummy = New System.Windows.Forms.Button()
        Me.gbProcess.SuspendLayout()
        Me.gbFWInfo.SuspendLayout()
        Me.staStatus.SuspendLayout()
        Me.gbCommConf.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrComm
        '
        '
        'spComm
        '
        '
        'ofdOpenFiler
        '
        Me.ofdOpenFiler.FileName = "OpenFileDialog1"
        '
        'gbProcess
        '
        Me.gbProcess.Controls.Add(Me.lblProcess08)
        Me.gbProcess.Controls.Add(Me.lblProcess07)
        Me.gbProcess.Controls.Add(Me.lblProcess06)
        Me.gbProcess.Controls.Add(Me.lblProcess05)
        Me.gbProcess.Controls.Add(Me.lblProcess04)
        Me.gbProcess.Controls.Add(Me.lblProcess03)
        Me.gbProcess.Controls.Add(Me.lblProcess02)
        Me.gbProcess.Controls.Add(Me.lblProcess01)
        Me.gbProcess.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gbProcess.Location = New System.Drawing.Point(16, 12)
        Me.gbProcess.Name = "gbProcess"
        Me.gbProcess.Size = New System.Drawing.Size(240, 198)
        Me.gbProcess.TabIndex = 99
        Me.gbProcess.TabStop = False
        Me.gbProcess.Text = "処理状況"
        '
        'lblProcess08
        '
        Me.lblProcess08.AutoSize = True
        Me.lblProcess08.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProcess08.Location = New System.Drawing.Point(16, 171)
        Me.lblProcess08.Name = "lblProcess08"
        Me.lblProcess08.Size = New System.Drawing.Size(53, 12)
        Me.lblProcess08.TabIndex = 7
        Me.lblProcess08.Text = "８．終了"
        '
        'lblProcess07
        '
        Me.lblProcess07.AutoSize = True
        Me.lblProcess07.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProcess07.Location = New System.Drawing.Point(16, 150)
        Me.lblProcess07.Name = "lblProcess07"
        Me.lblProcess07.Size = New System.Drawing.Size(125, 12)
        Me.lblProcess07.TabIndex = 6
        Me.lblProcess07.Text = "７．パラメーター更新"
        '
        'lblProcess06
        '
        Me.lblProcess06.AutoSize = True
        Me.lblProcess06.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProcess06.Location = New System.Drawing.Point(16, 129)
        Me.lblProcess06.Name = "lblProcess06"
        Me.lblProcess06.Size = New System.Drawing.Size(149, 12)
        Me.lblProcess06.TabIndex = 5
        Me.lblProcess06.Text = "６．パラメーター更新準備"
        '
        'lblProcess05
        '
        Me.lblProcess05.AutoSize = True
        Me.lblProcess05.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProcess05.Location = New System.Drawing.Point(16, 108)
        Me.lblProcess05.Name = "lblProcess05"
        Me.lblProcess05.Size = New System.Drawing.Size(137, 12)
        Me.lblProcess05.TabIndex = 4
        Me.lblProcess05.Text = "５．ファームウェア更新"
        '
        'lblProcess04
        '
        Me.lblProcess04.AutoSize = True
        Me.lblProcess04.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProcess04.Location = New System.Drawing.Point(16, 87)
        Me.lblProcess04.Name = "lblProcess04"
        Me.lblProcess04.Size = New System.Drawing.Size(161, 12)
        Me.lblProcess04.TabIndex = 3
        Me.lblProcess04.Text = "４．ファームウェア更新準備"
        '
        'lblProcess03
        '
        Me.lblProcess03.AutoSize = True
        Me.lblProcess03.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProcess03.Location = New System.Drawing.Point(16, 66)
        Me.lblProcess03.Name = "lblProcess03"
        Me.lblProcess03.Size = New System.Drawing.Size(113, 12)
        Me.lblProcess03.TabIndex = 2
        Me.lblProcess03.Text = "３．バージョン確認"
        '
        'lblProcess02
        '
        Me.lblProcess02.AutoSize = True
        Me.lblProcess02.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProcess02.Location = New System.Drawing.Point(16, 45)
        Me.lblProcess02.Name = "lblProcess02"
        Me.lblProcess02.Size = New System.Drawing.Size(161, 12)
        Me.lblProcess02.TabIndex = 1
        Me.lblProcess02.Text = "２．更新前パラメーター取得"
        '
        'lblProcess01
        '
        Me.lblProcess01.AutoSize = True
        Me.lblProcess01.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblProcess01.Location = New System.Drawing.Point(16, 24)
        Me.lblProcess01.Name = "lblProcess01"
        Me.lblProcess01.Size = New System.Drawing.Size(53, 12)
        Me.lblProcess01.TabIndex = 0
        Me.lblProcess01.Text = "１．開始"
        '
        'gbFWInfo
        '
        Me.gbFWInfo.Controls.Add(Me.lblFWNew)
        Me.gbFWInfo.Controls.Add(Me.lblFWTo)
        Me.gbFWInfo.Controls.Add(Me.lblFWOld)
        Me.gbFWInfo.Controls.Add(Me.btnFWFileSel)
        Me.gbFWInfo.Controls.Add(Me.lblFWNewTitle)
        Me.gbFWInfo.Controls.Add(Me.lblFWOldTitle)
        Me.gbFWInfo.Controls.Add(Me.lblFWFile)
        Me.gbFWInfo.Controls.Add(Me.lblFWFileTitle)
        Me.gbFWInfo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gbFWInfo.Location = New System.Drawing.Point(263, 123)
        Me.gbFWInfo.Name = "gbFWInfo"
        Me.gbFWInfo.Size = New System.Drawing.Size(311, 87)
        Me.gbFWInfo.TabIndex = 99
        Me.gbFWInfo.TabStop = False
        Me.gbFWInfo.Text = "ファームウェア情報"
        '
        'lblFWNew
        '
        Me.lblFWNew.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFWNew.Location = New System.Drawing.Point(176, 63)
        Me.lblFWNew.MinimumSize = New System.Drawing.Size(80, 16)
        Me.lblFWNew.Name = "lblFWNew"
        Me.lblFWNew.Size = New System.Drawing.Size(80, 16)
        Me.lblFWNew.TabIndex = 7
        Me.lblFWNew.Text = "Verx.xx.xx"
        '
        'lblFWTo
        '
        Me.lblFWTo.AutoSize = True
        Me.lblFWTo.Location = New System.Drawing.Point(125, 64)
        Me.lblFWTo.Name = "lblFWTo"
        Me.lblFWTo.Size = New System.Drawing.Size(29, 12)
        Me.lblFWTo.TabIndex = 6
        Me.lblFWTo.Text = "--->"
        '
        'lblFWOld
        '
        Me.lblFWOld.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFWOld.Location = New System.Drawing.Point(21, 63)
        Me.lblFWOld.MinimumSize = New System.Drawing.Size(80, 16)
        Me.lblFWOld.Name = "lblFWOld"
        Me.lblFWOld.Size = New System.Drawing.Size(80, 16)
        Me.lblFWOld.TabIndex = 5
        Me.lblFWOld.Text = "Verx.xx.xx"
        '
        'btnFWFileSel
        '
        Me.btnFWFileSel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFWFileSel.Location = New System.Drawing.Point(256, 16)
        Me.btnFWFileSel.Name = "btnFWFileSel"
        Me.btnFWFileSel.Size = New System.Drawing.Size(39, 22)
        Me.btnFWFileSel.TabIndex = 4
        Me.btnFWFileSel.Text = "..."
        Me.btnFWFileSel.UseVisualStyleBackColor = True
        '
        'lblFWNewTitle
        '
        Me.lblFWNewTitle.AutoSize = True
        Me.lblFWNewTitle.Location = New System.Drawing.Point(175, 49)
        Me.lblFWNewTitle.Name = "lblFWNewTitle"
        Me.lblFWNewTitle.Size = New System.Drawing.Size(41, 12)
        Me.lblFWNewTitle.TabIndex = 3
        Me.lblFWNewTitle.Text = "更新後"
        '
        'lblFWOldTitle
        '
        Me.lblFWOldTitle.AutoSize = True
        Me.lblFWOldTitle.Location = New System.Drawing.Point(20, 49)
        Me.lblFWOldTitle.Name = "lblFWOldTitle"
        Me.lblFWOldTitle.Size = New System.Drawing.Size(41, 12)
        Me.lblFWOldTitle.TabIndex = 2
        Me.lblFWOldTitle.Text = "更新前"
        '
        'lblFWFile
        '
        Me.lblFWFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFWFile.Location = New System.Drawing.Point(144, 17)
        Me.lblFWFile.MinimumSize = New System.Drawing.Size(80, 16)
        Me.lblFWFile.Name = "lblFWFile"
        Me.lblFWFile.Size = New System.Drawing.Size(112, 22)
        Me.lblFWFile.TabIndex = 1
        Me.lblFWFile.Text = "DMxxxxx.bin"
        Me.lblFWFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFWFileTitle
        '
        Me.lblFWFileTitle.AutoSize = True
        Me.lblFWFileTitle.Location = New System.Drawing.Point(9, 22)
        Me.lblFWFileTitle.Name = "lblFWFileTitle"
        Me.lblFWFileTitle.Size = New System.Drawing.Size(101, 12)
        Me.lblFWFileTitle.TabIndex = 0
        Me.lblFWFileTitle.Text = "更新用ファイル："
        '
        'staStatus
        '
        Me.staStatus.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.staStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus01, Me.lblStatus02})
        Me.staStatus.Location = New System.Drawing.Point(0, 661)
        Me.staStatus.Name = "staStatus"
        Me.staStatus.Size = New System.Drawing.Size(592, 22)
        Me.staStatus.TabIndex = 1
        Me.staStatus.Text = "StatusStrip1"
        '
        'lblStatus01
        '
        Me.lblStatus01.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblStatus01.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblStatus01.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblStatus01.Name = "lblStatus01"
        Me.lblStatus01.Size = New System.Drawing.Size(288, 17)
        Me.lblStatus01.Spring = True
        Me.lblStatus01.Text = "ToolStripStatusLabel1"
        '
        'lblStatus02
        '
        Me.lblStatus02.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblStatus02.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblStatus02.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblStatus02.Name = "lblStatus02"
        Me.lblStatus02.Size = New System.Drawing.Size(288, 17)
        Me.lblStatus02.Spring = True
        Me.lblStatus02.Text = "ToolStripStatusLabel2"
        '
        'txtInfo
        '
        Me.txtInfo.BackColor = System.Drawing.Color.White
        Me.txtInfo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtInfo.ForeColor = System.Drawing.Color.Black
        Me.txtInfo.Location = New System.Drawing.Point(16, 216)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ReadOnly = True
        Me.txtInfo.Size = New System.Drawing.Size(558, 230)
        Me.txtInfo.TabIndex = 99
        Me.txtInfo.TabStop = False
        Me.txtInfo.Text = "この画面はサンプルです。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "レイアウト、インターフェースの位置を確認しています。"
        '
        'txtProcess
        '
        Me.txtProcess.BackColor = System.Drawing.SystemColors.Control
        Me.txtProcess.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtProcess.Location = New System.Drawing.Point(16, 484)
        Me.txtProcess.Multiline = True
        Me.txtProcess.Name = "txtProcess"
        Me.txtProcess.ReadOnly = True
        Me.txtProcess.Size = New System.Drawing.Size(558, 120)
        Me.txtProcess.TabIndex = 99
        Me.txtProcess.TabStop = False
        Me.txtProcess.Text = "現在の処理内容表示………"
        '
        'btnForceUpdate
        '
        Me.btnForceUpdate.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnForceUpdate.Location = New System.Drawing.Point(16, 613)
        Me.btnForceUpdate.Name = "btnForceUpdate"
        Me.btnForceUpdate.Size = New System.Drawing.Size(96, 40)
        Me.btnForceUpdate.TabIndex = 99
        Me.btnForceUpdate.TabStop = False
        Me.btnForceUpdate.Text = "強制更新"
        Me.btnForceUpdate.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(362, 613)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 40)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "中止"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnNext.Location = New System.Drawing.Point(478, 613)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(96, 40)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "次へ ＞"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'prgProcess
        '
        Me.prgProcess.Location = New System.Drawing.Point(16, 452)
        Me.prgProcess.Name = "prgProcess"
        Me.prgProcess.Size = New System.Drawing.Size(558, 26)
        Me.prgProcess.TabIndex = 99
        '
        'cmbUpBaudRate
        '
        Me.cmbUpBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUpBaudRate.FormattingEnabled = True
        Me.cmbUpBaudRate.Location = New System.Drawing.Point(146, 73)
        Me.cmbUpBaudRate.Name = "cmbUpBaudRate"
        Me.cmbUpBaudRate.Size = New System.Drawing.Size(112, 20)
        Me.cmbUpBaudRate.TabIndex = 3
        '
        'cmbCommBaudRate
        '
        Me.cmbCommBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCommBaudRate.FormattingEnabled = True
        Me.cmbCommBaudRate.Location = New System.Drawing.Point(146, 47)
        Me.cmbCommBaudRate.MaxDropDownItems = 10
        Me.cmbCommBaudRate.Name = "cmbCommBaudRate"
        Me.cmbCommBaudRate.Size = New System.Drawing.Size(112, 20)
        Me.cmbCommBaudRate.TabIndex = 2
        '
        'cmbCommPort
        '
        Me.cmbCommPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCommPort.FormattingEnabled = True
        Me.cmbCommPort.Location = New System.Drawing.Point(146, 21)
        Me.cmbCommPort.Name = "cmbCommPort"
        Me.cmbCommPort.Size = New System.Drawing.Size(112, 20)
        Me.cmbCommPort.TabIndex = 1
        '
        'lblUpBaudRateTitle
        '
        Me.lblUpBaudRateTitle.AutoSize = True
        Me.lblUpBaudRateTitle.Location = New System.Drawing.Point(10, 76)
        Me.lblUpBaudRateTitle.Name = "lblUpBaudRateTitle"
        Me.lblUpBaudRateTitle.Size = New System.Drawing.Size(113, 12)
        Me.lblUpBaudRateTitle.TabIndex = 11
        Me.lblUpBaudRateTitle.Text = "更新用ボーレート："
        '
        'lblCommBaudRateTitle
        '
        Me.lblCommBaudRateTitle.AutoSize = True
        Me.lblCommBaudRateTitle.Location = New System.Drawing.Point(10, 50)
        Me.lblCommBaudRateTitle.Name = "lblCommBaudRateTitle"
        Me.lblCommBaudRateTitle.Size = New System.Drawing.Size(113, 12)
        Me.lblCommBaudRateTitle.TabIndex = 10
        Me.lblCommBaudRateTitle.Text = "通信用ボーレート："
        '
        'lblCommPortTitle
        '
        Me.lblCommPortTitle.AutoSize = True
        Me.lblCommPortTitle.Location = New System.Drawing.Point(10, 24)
        Me.lblCommPortTitle.Name = "lblCommPortTitle"
        Me.lblCommPortTitle.Size = New System.Drawing.Size(77, 12)
        Me.lblCommPortTitle.TabIndex = 9
        Me.lblCommPortTitle.Text = "通信ポート："
        '
        'gbCommConf
        '
        Me.gbCommConf.Controls.Add(Me.lblCommPortTitle)
        Me.gbCommConf.Controls.Add(Me.cmbUpBaudRate)
        Me.gbCommConf.Controls.Add(Me.lblCommBaudRateTitle)
        Me.gbCommConf.Controls.Add(Me.cmbCommBaudRate)
        Me.gbCommConf.Controls.Add(Me.lblUpBaudRateTitle)
        Me.gbCommConf.Controls.Add(Me.cmbCommPort)
        Me.gbCommConf.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gbCommConf.Location = New System.Drawing.Point(262, 12)
        Me.gbCommConf.Name = "gbCommConf"
        Me.gbCommConf.Size = New System.Drawing.Size(312, 105)
        Me.gbCommConf.TabIndex = 15
        Me.gbCommConf.TabStop = False
        Me.gbCommConf.Text = "通信設定"
        '
        'btnDummy
        '
        Me.btnDummy.Location = New System.Drawing.Point(646, 550)
        Me.btnDummy.Name = "btnDummy"
        Me.btnDummy.Size = New System.Drawing.Size(96, 40)
        Me.btnDummy.TabIndex = 98
        Me.btnDummy.Text = "Dummy"
        Me.btnDummy.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 683)
        Me.Controls.Add(Me.btnDummy)
        Me.Controls.Add(Me.gbCommConf)
        Me.Controls.Add(Me.prgProcess)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnForceUpdate)
        Me.Controls.Add(Me.txtProcess)
        Me.Controls.Add(Me.txtInfo)
        Me.Controls.Add(Me.staStatus)
        Me.Controls.Add(Me.gbFWInfo)
        Me.Controls.Add(Me.gbProcess)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DM SYSTEM Firmware update tool"
        Me.gbProcess.ResumeLayout(False)
        Me.gbProcess.PerformLayout()
        Me.gbFWInfo.ResumeLayout(False)
        Me.gbFWInfo.PerformLayout()
        Me.staStatus.ResumeLayout(False)
        Me.staStatus.PerformLayout()
        Me.gbCommConf.ResumeLayout(False)
        Me.gbCommConf.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tmrComm As System.Windows.Forms.Timer
    Friend WithEvents spComm As System.IO.Ports.SerialPort
    Friend WithEvents ofdOpenFiler As System.Windows.Forms.OpenFileDialog
    Friend WithEvents gbProcess As System.Windows.Forms.GroupBox
    Friend WithEvents lblProcess08 As System.Windows.Forms.Label
    Friend WithEvents lblProcess07 As System.Windows.Forms.Label
    Friend WithEvents lblProcess06 As System.Windows.Forms.Label
    Friend WithEvents lblProcess05 As System.Windows.Forms.Label
    Friend WithEvents lblProcess04 As System.Windows.Forms.Label
    Friend WithEvents lblProcess03 As System.Windows.Forms.Label
    Friend WithEvents lblProcess02 As System.Windows.Forms.Label
    Friend WithEvents lblProcess01 As System.Windows.Forms.Label
    Friend WithEvents gbFWInfo As System.Windows.Forms.GroupBox
    Friend WithEvents staStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents txtInfo As System.Windows.Forms.TextBox
    Friend WithEvents txtProcess As System.Windows.Forms.TextBox
    Friend WithEvents btnFWFileSel As System.Windows.Forms.Button
    Friend WithEvents lblFWNewTitle As System.Windows.Forms.Label
    Friend WithEvents lblFWOldTitle As System.Windows.Forms.Label
    Friend WithEvents lblFWFile As System.Windows.Forms.Label
    Friend WithEvents lblFWFileTitle As System.Windows.Forms.Label
    Friend WithEvents lblFWNew As System.Windows.Forms.Label
    Friend WithEvents lblFWTo As System.Windows.Forms.Label
    Friend WithEvents lblFWOld As System.Windows.Forms.Label
    Friend WithEvents btnForceUpdate As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents lblStatus01 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblStatus02 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents prgProcess As System.Windows.Forms.ProgressBar
    Friend WithEvents cmbUpBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCommBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCommPort As System.Windows.Forms.ComboBox
    Friend WithEvents lblUpBaudRateTitle As System.Windows.Forms.Label
    Friend WithEvents lblCommBaudRateTitle As System.Windows.Forms.Label
    Friend WithEvents lblCommPortTitle As System.Windows.Forms.Label
    Friend WithEvents gbCommConf As System.Windows.Forms.GroupBox
    Friend WithEvents btnDummy As System.Windows.Forms.Button

End Class
