Namespace TorriZa.PlugIn
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlterTable
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents labLine1 As System.Windows.Forms.Label
    Friend WithEvents labLine2 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSure As System.Windows.Forms.Button
    Public WithEvents stbInfo As System.Windows.Forms.StatusBar
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ErrInfo As System.Windows.Forms.StatusBarPanel
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlterTable))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.labLine1 = New System.Windows.Forms.Label
        Me.labLine2 = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSure = New System.Windows.Forms.Button
        Me.stbInfo = New System.Windows.Forms.StatusBar
        Me.ErrInfo = New System.Windows.Forms.StatusBarPanel
        Me.TextBox1 = New System.Windows.Forms.TextBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(103, 219)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 53
        Me.PictureBox1.TabStop = False
        '
        'labLine1
        '
        Me.labLine1.BackColor = System.Drawing.Color.DarkGray
        Me.labLine1.Location = New System.Drawing.Point(-4, 226)
        Me.labLine1.Name = "labLine1"
        Me.labLine1.Size = New System.Drawing.Size(400, 1)
        Me.labLine1.TabIndex = 52
        '
        'labLine2
        '
        Me.labLine2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.labLine2.Location = New System.Drawing.Point(-4, 224)
        Me.labLine2.Name = "labLine2"
        Me.labLine2.Size = New System.Drawing.Size(400, 1)
        Me.labLine2.TabIndex = 51
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(292, 232)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 22)
        Me.btnCancel.TabIndex = 50
        Me.btnCancel.Text = "关闭（&N）"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnSure
        '
        Me.btnSure.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSure.Location = New System.Drawing.Point(202, 232)
        Me.btnSure.Name = "btnSure"
        Me.btnSure.Size = New System.Drawing.Size(84, 22)
        Me.btnSure.TabIndex = 49
        Me.btnSure.Text = "确定（&Y）"
        Me.btnSure.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'stbInfo
        '
        Me.stbInfo.Location = New System.Drawing.Point(0, 257)
        Me.stbInfo.Name = "stbInfo"
        Me.stbInfo.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.ErrInfo})
        Me.stbInfo.ShowPanels = True
        Me.stbInfo.Size = New System.Drawing.Size(388, 22)
        Me.stbInfo.TabIndex = 99
        '
        'ErrInfo
        '
        Me.ErrInfo.Name = "ErrInfo"
        Me.ErrInfo.Width = 1024
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Location = New System.Drawing.Point(108, 2)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox1.Size = New System.Drawing.Size(277, 219)
        Me.TextBox1.TabIndex = 100
        Me.TextBox1.Text = "您将向数据库添加下列字段："
        '
        'frmAlterTable
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(388, 279)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.stbInfo)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.labLine1)
        Me.Controls.Add(Me.labLine2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSure)
        Me.MaximizeBox = False
        Me.Name = "frmAlterTable"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "更新数据库"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
