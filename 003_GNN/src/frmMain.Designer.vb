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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.lvList = New System.Windows.Forms.ListView
        Me.IP = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.MAC = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.Vendor = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.HOST = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ComputerName = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.WorkGroup = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.OS = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CSV出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.検索ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ヘルプToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.情報ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.cmCopyMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.IPをコピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MACをコピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.cmCopyMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvList
        '
        Me.lvList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.IP, Me.MAC, Me.Vendor, Me.HOST, Me.ComputerName, Me.WorkGroup, Me.OS})
        Me.lvList.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lvList.Location = New System.Drawing.Point(0, 29)
        Me.lvList.Name = "lvList"
        Me.lvList.Size = New System.Drawing.Size(652, 219)
        Me.lvList.TabIndex = 1
        Me.lvList.UseCompatibleStateImageBehavior = False
        Me.lvList.View = System.Windows.Forms.View.Details
        '
        'IP
        '
        Me.IP.Text = "IP"
        Me.IP.Width = 101
        '
        'MAC
        '
        Me.MAC.Text = "MAC"
        Me.MAC.Width = 134
        '
        'Vendor
        '
        Me.Vendor.Text = "Vendor"
        Me.Vendor.Width = 117
        '
        'HOST
        '
        Me.HOST.Text = "HOST"
        Me.HOST.Width = 112
        '
        'ComputerName
        '
        Me.ComputerName.Text = "ComputerName"
        Me.ComputerName.Width = 95
        '
        'WorkGroup
        '
        Me.WorkGroup.Text = "WorkGroup"
        Me.WorkGroup.Width = 78
        '
        'OS
        '
        Me.OS.Text = "OS"
        Me.OS.Width = 63
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルToolStripMenuItem, Me.検索ToolStripMenuItem, Me.ヘルプToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(652, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルToolStripMenuItem
        '
        Me.ファイルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CSV出力ToolStripMenuItem, Me.終了ToolStripMenuItem})
        Me.ファイルToolStripMenuItem.Name = "ファイルToolStripMenuItem"
        Me.ファイルToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
        Me.ファイルToolStripMenuItem.Text = "ファイル"
        '
        'CSV出力ToolStripMenuItem
        '
        Me.CSV出力ToolStripMenuItem.Name = "CSV出力ToolStripMenuItem"
        Me.CSV出力ToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.CSV出力ToolStripMenuItem.Text = "CSV出力"
        '
        '終了ToolStripMenuItem
        '
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        Me.終了ToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.終了ToolStripMenuItem.Text = "終了"
        '
        '検索ToolStripMenuItem
        '
        Me.検索ToolStripMenuItem.Name = "検索ToolStripMenuItem"
        Me.検索ToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.検索ToolStripMenuItem.Text = "検索"
        '
        'ヘルプToolStripMenuItem
        '
        Me.ヘルプToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.情報ToolStripMenuItem})
        Me.ヘルプToolStripMenuItem.Name = "ヘルプToolStripMenuItem"
        Me.ヘルプToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.ヘルプToolStripMenuItem.Text = "ヘルプ"
        '
        '情報ToolStripMenuItem
        '
        Me.情報ToolStripMenuItem.Name = "情報ToolStripMenuItem"
        Me.情報ToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.情報ToolStripMenuItem.Text = "情報"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 251)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(652, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(190, 17)
        Me.ToolStripStatusLabel1.Text = "検索メニューから検索を実行してください"
        '
        'cmCopyMenu
        '
        Me.cmCopyMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IPをコピーToolStripMenuItem, Me.MACをコピーToolStripMenuItem})
        Me.cmCopyMenu.Name = "ContextMenuStrip1"
        Me.cmCopyMenu.Size = New System.Drawing.Size(132, 48)
        '
        'IPをコピーToolStripMenuItem
        '
        Me.IPをコピーToolStripMenuItem.Name = "IPをコピーToolStripMenuItem"
        Me.IPをコピーToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.IPをコピーToolStripMenuItem.Text = "IPをコピー"
        '
        'MACをコピーToolStripMenuItem
        '
        Me.MACをコピーToolStripMenuItem.Name = "MACをコピーToolStripMenuItem"
        Me.MACをコピーToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MACをコピーToolStripMenuItem.Text = "MACをコピー"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(652, 273)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lvList)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "みけすけ　ローカル端末検索"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.cmCopyMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvList As System.Windows.Forms.ListView
    Friend WithEvents IP As System.Windows.Forms.ColumnHeader
    Friend WithEvents HOST As System.Windows.Forms.ColumnHeader
    Friend WithEvents MAC As System.Windows.Forms.ColumnHeader
    Friend WithEvents ComputerName As System.Windows.Forms.ColumnHeader
    Friend WithEvents WorkGroup As System.Windows.Forms.ColumnHeader
    Friend WithEvents OS As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CSV出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 検索ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Vendor As System.Windows.Forms.ColumnHeader
    Friend WithEvents ヘルプToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 情報ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmCopyMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents IPをコピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MACをコピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
