<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRangeDialog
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
        Me.cboTarget = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.txtIPa1 = New JalsaTro.BaseUtil.TextBoxEx
        Me.txtIPa2 = New JalsaTro.BaseUtil.TextBoxEx
        Me.txtIPa3 = New JalsaTro.BaseUtil.TextBoxEx
        Me.txtIPa4 = New JalsaTro.BaseUtil.TextBoxEx
        Me.txtIPb4 = New JalsaTro.BaseUtil.TextBoxEx
        Me.txtIPb3 = New JalsaTro.BaseUtil.TextBoxEx
        Me.txtIPb2 = New JalsaTro.BaseUtil.TextBoxEx
        Me.txtIPb1 = New JalsaTro.BaseUtil.TextBoxEx
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkUseNBT = New System.Windows.Forms.CheckBox
        Me.txtMaxThread = New JalsaTro.BaseUtil.TextBoxEx
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbHostNotUseDns = New System.Windows.Forms.RadioButton
        Me.rbHostNormal = New System.Windows.Forms.RadioButton
        Me.rbHostOld = New System.Windows.Forms.RadioButton
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboTarget
        '
        Me.cboTarget.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTarget.FormattingEnabled = True
        Me.cboTarget.Location = New System.Drawing.Point(64, 18)
        Me.cboTarget.Name = "cboTarget"
        Me.cboTarget.Size = New System.Drawing.Size(234, 20)
        Me.cboTarget.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "簡易設定"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(248, 236)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "調査開始"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtIPa1
        '
        Me.txtIPa1.Location = New System.Drawing.Point(64, 44)
        Me.txtIPa1.MaxLength = 3
        Me.txtIPa1.Name = "txtIPa1"
        Me.txtIPa1.PrintZero = True
        Me.txtIPa1.Size = New System.Drawing.Size(32, 19)
        Me.txtIPa1.TabIndex = 3
        Me.txtIPa1.Text = "0"
        Me.txtIPa1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIPa1.TextFormat = Nothing
        Me.txtIPa1.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.Number
        '
        'txtIPa2
        '
        Me.txtIPa2.Location = New System.Drawing.Point(102, 44)
        Me.txtIPa2.MaxLength = 3
        Me.txtIPa2.Name = "txtIPa2"
        Me.txtIPa2.PrintZero = True
        Me.txtIPa2.Size = New System.Drawing.Size(32, 19)
        Me.txtIPa2.TabIndex = 4
        Me.txtIPa2.Text = "0"
        Me.txtIPa2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIPa2.TextFormat = Nothing
        Me.txtIPa2.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.Number
        '
        'txtIPa3
        '
        Me.txtIPa3.Location = New System.Drawing.Point(140, 44)
        Me.txtIPa3.MaxLength = 3
        Me.txtIPa3.Name = "txtIPa3"
        Me.txtIPa3.PrintZero = True
        Me.txtIPa3.Size = New System.Drawing.Size(32, 19)
        Me.txtIPa3.TabIndex = 5
        Me.txtIPa3.Text = "0"
        Me.txtIPa3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIPa3.TextFormat = Nothing
        Me.txtIPa3.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.Number
        '
        'txtIPa4
        '
        Me.txtIPa4.Location = New System.Drawing.Point(178, 44)
        Me.txtIPa4.MaxLength = 3
        Me.txtIPa4.Name = "txtIPa4"
        Me.txtIPa4.PrintZero = True
        Me.txtIPa4.Size = New System.Drawing.Size(32, 19)
        Me.txtIPa4.TabIndex = 6
        Me.txtIPa4.Text = "0"
        Me.txtIPa4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIPa4.TextFormat = Nothing
        Me.txtIPa4.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.Number
        '
        'txtIPb4
        '
        Me.txtIPb4.Location = New System.Drawing.Point(178, 69)
        Me.txtIPb4.MaxLength = 3
        Me.txtIPb4.Name = "txtIPb4"
        Me.txtIPb4.PrintZero = True
        Me.txtIPb4.Size = New System.Drawing.Size(32, 19)
        Me.txtIPb4.TabIndex = 11
        Me.txtIPb4.Text = "0"
        Me.txtIPb4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIPb4.TextFormat = Nothing
        Me.txtIPb4.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.Number
        '
        'txtIPb3
        '
        Me.txtIPb3.Location = New System.Drawing.Point(140, 69)
        Me.txtIPb3.MaxLength = 3
        Me.txtIPb3.Name = "txtIPb3"
        Me.txtIPb3.PrintZero = True
        Me.txtIPb3.Size = New System.Drawing.Size(32, 19)
        Me.txtIPb3.TabIndex = 10
        Me.txtIPb3.Text = "0"
        Me.txtIPb3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIPb3.TextFormat = Nothing
        Me.txtIPb3.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.Number
        '
        'txtIPb2
        '
        Me.txtIPb2.Location = New System.Drawing.Point(102, 69)
        Me.txtIPb2.MaxLength = 3
        Me.txtIPb2.Name = "txtIPb2"
        Me.txtIPb2.PrintZero = True
        Me.txtIPb2.Size = New System.Drawing.Size(32, 19)
        Me.txtIPb2.TabIndex = 9
        Me.txtIPb2.Text = "0"
        Me.txtIPb2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIPb2.TextFormat = Nothing
        Me.txtIPb2.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.Number
        '
        'txtIPb1
        '
        Me.txtIPb1.Location = New System.Drawing.Point(64, 69)
        Me.txtIPb1.MaxLength = 3
        Me.txtIPb1.Name = "txtIPb1"
        Me.txtIPb1.PrintZero = True
        Me.txtIPb1.Size = New System.Drawing.Size(32, 19)
        Me.txtIPb1.TabIndex = 8
        Me.txtIPb1.Text = "0"
        Me.txtIPb1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIPb1.TextFormat = Nothing
        Me.txtIPb1.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.Number
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboTarget)
        Me.GroupBox1.Controls.Add(Me.txtIPb4)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtIPb3)
        Me.GroupBox1.Controls.Add(Me.txtIPa1)
        Me.GroupBox1.Controls.Add(Me.txtIPb2)
        Me.GroupBox1.Controls.Add(Me.txtIPa2)
        Me.GroupBox1.Controls.Add(Me.txtIPb1)
        Me.GroupBox1.Controls.Add(Me.txtIPa3)
        Me.GroupBox1.Controls.Add(Me.txtIPa4)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(311, 101)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "調査対象"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(216, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "まで"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(216, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(23, 12)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "から"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "詳細設定"
        '
        'chkUseNBT
        '
        Me.chkUseNBT.AutoSize = True
        Me.chkUseNBT.Location = New System.Drawing.Point(20, 214)
        Me.chkUseNBT.Name = "chkUseNBT"
        Me.chkUseNBT.Size = New System.Drawing.Size(175, 16)
        Me.chkUseNBT.TabIndex = 3
        Me.chkUseNBT.Text = "NBTから詳細な情報を取得する"
        Me.chkUseNBT.UseVisualStyleBackColor = True
        '
        'txtMaxThread
        '
        Me.txtMaxThread.Location = New System.Drawing.Point(93, 236)
        Me.txtMaxThread.MaxLength = 3
        Me.txtMaxThread.Name = "txtMaxThread"
        Me.txtMaxThread.PrintZero = True
        Me.txtMaxThread.Size = New System.Drawing.Size(32, 19)
        Me.txtMaxThread.TabIndex = 5
        Me.txtMaxThread.Text = "256"
        Me.txtMaxThread.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMaxThread.TextFormat = Nothing
        Me.txtMaxThread.TextMode = JalsaTro.BaseUtil.TextBoxEx.TextModeEnum.Number
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 239)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 12)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "最大スレッド数"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbHostOld)
        Me.GroupBox2.Controls.Add(Me.rbHostNormal)
        Me.GroupBox2.Controls.Add(Me.rbHostNotUseDns)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 123)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(311, 85)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ホスト名の取得方法"
        '
        'rbHostNotUseDns
        '
        Me.rbHostNotUseDns.AutoSize = True
        Me.rbHostNotUseDns.Checked = True
        Me.rbHostNotUseDns.Location = New System.Drawing.Point(8, 18)
        Me.rbHostNotUseDns.Name = "rbHostNotUseDns"
        Me.rbHostNotUseDns.Size = New System.Drawing.Size(124, 16)
        Me.rbHostNotUseDns.TabIndex = 0
        Me.rbHostNotUseDns.TabStop = True
        Me.rbHostNotUseDns.Text = "ホスト名を収集しない"
        Me.rbHostNotUseDns.UseVisualStyleBackColor = True
        '
        'rbHostNormal
        '
        Me.rbHostNormal.AutoSize = True
        Me.rbHostNormal.Location = New System.Drawing.Point(8, 40)
        Me.rbHostNormal.Name = "rbHostNormal"
        Me.rbHostNormal.Size = New System.Drawing.Size(105, 16)
        Me.rbHostNormal.TabIndex = 1
        Me.rbHostNormal.Text = "通常の名前解決"
        Me.rbHostNormal.UseVisualStyleBackColor = True
        '
        'rbHostOld
        '
        Me.rbHostOld.AutoSize = True
        Me.rbHostOld.Location = New System.Drawing.Point(8, 62)
        Me.rbHostOld.Name = "rbHostOld"
        Me.rbHostOld.Size = New System.Drawing.Size(179, 16)
        Me.rbHostOld.TabIndex = 2
        Me.rbHostOld.Text = "古い方法で名前解決(2000/XP)"
        Me.rbHostOld.UseVisualStyleBackColor = True
        '
        'frmRangeDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(339, 270)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtMaxThread)
        Me.Controls.Add(Me.chkUseNBT)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmRangeDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "検索設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboTarget As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtIPa1 As JalsaTro.BaseUtil.TextBoxEx
    Friend WithEvents txtIPa2 As JalsaTro.BaseUtil.TextBoxEx
    Friend WithEvents txtIPa3 As JalsaTro.BaseUtil.TextBoxEx
    Friend WithEvents txtIPa4 As JalsaTro.BaseUtil.TextBoxEx
    Friend WithEvents txtIPb4 As JalsaTro.BaseUtil.TextBoxEx
    Friend WithEvents txtIPb3 As JalsaTro.BaseUtil.TextBoxEx
    Friend WithEvents txtIPb2 As JalsaTro.BaseUtil.TextBoxEx
    Friend WithEvents txtIPb1 As JalsaTro.BaseUtil.TextBoxEx
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkUseNBT As System.Windows.Forms.CheckBox
    Friend WithEvents txtMaxThread As JalsaTro.BaseUtil.TextBoxEx
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbHostOld As System.Windows.Forms.RadioButton
    Friend WithEvents rbHostNormal As System.Windows.Forms.RadioButton
    Friend WithEvents rbHostNotUseDns As System.Windows.Forms.RadioButton
End Class
