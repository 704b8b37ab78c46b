Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmForceUpdate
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblModelTitle = New System.Windows.Forms.Label()
        Me.lblSerialTitle = New System.Windows.Forms.Label()
        Me.cmbModel = New System.Windows.Forms.ComboBox()
        Me.txtSerial = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSet = New System.Windows.Forms.Button()
        Me.txtModelInfo = New System.Windows.Forms.TextBox()
        Me.txtSerialInfo = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblModelTitle
        '
        Me.lblModelTitle.AutoSize = True
        Me.lblModelTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblModelTitle.Location = New System.Drawing.Point(12, 9)
        Me.lblModelTitle.Name = "lblModelTitle"
        Me.lblModelTitle.Size = New System.Drawing.Size(77, 12)
        Me.lblModelTitle.TabIndex = 0
        Me.lblModelTitle.Text = "製品型番 ："
        '
        'lblSerialTitle
        '
        Me.lblSerialTitle.AutoSize = True
        Me.lblSerialTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSerialTitle.Location = New System.Drawing.Point(12, 105)
        Me.lblSerialTitle.Name = "lblSerialTitle"
        Me.lblSerialTitle.Size = New System.Drawing.Size(96, 12)
        Me.lblSerialTitle.TabIndex = 1
        Me.lblSerialTitle.Text = "製品認識番号："
        '
        'cmbModel
        '
        Me.cmbModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbModel.FormattingEnabled = True
        Me.cmbModel.Location = New System.Drawing.Point(14, 24)
        Me.cmbModel.Name = "cmbModel"
        Me.cmbModel.Size = New System.Drawing.Size(121, 20)
        Me.cmbModel.TabIndex = 0
        '
        'txtSerial
        '
        Me.txtSerial.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSerial.Location = New System.Drawing.Point(14, 120)
        Me.txtSerial.MaxLength = 5
        Me.txtSerial.Name = "txtSerial"
        Me.txtSerial.Size = New System.Drawing.Size(121, 19)
        Me.txtSerial.TabIndex = 1
        Me.txtSerial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(141, 309)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSet
        '
        Me.btnSet.Location = New System.Drawing.Point(60, 309)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(75, 23)
        Me.btnSet.TabIndex = 2
        Me.btnSet.Text = "設定"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'txtModelInfo
        '
        Me.txtModelInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtModelInfo.Location = New System.Drawing.Point(14, 50)
        Me.txtModelInfo.Multiline = True
        Me.txtModelInfo.Name = "txtModelInfo"
        Me.txtModelInfo.ReadOnly = True
        Me.txtModelInfo.Size = New System.Drawing.Size(202, 37)
        Me.txtModelInfo.TabIndex = 6
        Me.txtModelInfo.TabStop = False
        '
        'txtSerialInfo
        '
        Me.txtSerialInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSerialInfo.Location = New System.Drawing.Point(14, 145)
        Me.txtSerialInfo.Multiline = True
        Me.txtSerialInfo.Name = "txtSerialInfo"
        Me.txtSerialInfo.ReadOnly = True
        Me.txtSerialInfo.Size = New System.Drawing.Size(202, 145)
        Me.txtSerialInfo.TabIndex = 7
        Me.txtSerialInfo.TabStop = False
        '
        'frmForceUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(228, 343)
        Me.Controls.Add(Me.txtSerialInfo)
        Me.Controls.Add(Me.txtModelInfo)
        Me.Controls.Add(Me.btnSet)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtSerial)
        Me.Controls.Add(Me.cmbModel)
        Me.Controls.Add(Me.lblSerialTitle)
        Me.Controls.Add(Me.lblModelTitle)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "frmForceUpdate"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Forced update config"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblModelTitle As System.Windows.Forms.Label
    Friend WithEvents lblSerialTitle As System.Windows.Forms.Label
    Friend WithEvents cmbModel As System.Windows.Forms.ComboBox
    Friend WithEvents txtSerial As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents txtModelInfo As System.Windows.Forms.TextBox
    Friend WithEvents txtSerialInfo As System.Windows.Forms.TextBox

End Class
