<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Bars3HMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UFileMenu1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UFileMenu2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UFileMenu3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UFileMenu4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalcMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.UFileMenu1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UFileMenu2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UFileMenu3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UFileMenu4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalcMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.DataMenu, Me.CalcMenu})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(504, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenMenu, Me.UFileMenu1, Me.UFileMenu2, Me.UFileMenu3, Me.UFileMenu4, Me.BackupMenu, Me.ExitMenu})
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Text = "ファイル"
        '
        'OpenMenu
        '
        Me.OpenMenu.Name = "OpenMenu"
        Me.OpenMenu.Text = "開く"
        '
        'UFileMenu1
        '
        Me.UFileMenu1.Name = "UFileMenu1"
        '
        'UFileMenu2
        '
        Me.UFileMenu2.Name = "UFileMenu2"
        '
        'UFileMenu3
        '
        Me.UFileMenu3.Name = "UFileMenu3"
        '
        'UFileMenu4
        '
        Me.UFileMenu4.Name = "UFileMenu4"
        '
        'BackupMenu
        '
        Me.BackupMenu.Name = "BackupMenu"
        Me.BackupMenu.Text = "バックアップ作成"
        '
        'ExitMenu
        '
        Me.ExitMenu.Name = "ExitMenu"
        Me.ExitMenu.Text = "終了"
        '
        'DataMenu
        '
        Me.DataMenu.Name = "DataMenu"
        Me.DataMenu.Text = "データ入力"
        '
        'CalcMenu
        '
        Me.CalcMenu.Name = "CalcMenu"
        Me.CalcMenu.Text = "計算"
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(144, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(216, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "３次元ラーメン熱変形解析"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Bars3HMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(504, 150)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Bars3HMain"
        Me.Text = "Bars3Heat"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
