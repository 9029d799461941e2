Namespace TorriZa.PlugIn.UserBase
Partial Class frmClientMain
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

    '窗体重写 Dispose，以清理组件列表。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents imagesItems As System.Windows.Forms.ImageList
    Friend WithEvents imagesGroup As System.Windows.Forms.ImageList
    Public WithEvents stbInfo As System.Windows.Forms.StatusBar
    Friend WithEvents UserRules As System.Windows.Forms.StatusBarPanel
    Friend WithEvents bDataUploadMode As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ErrorInfo As System.Windows.Forms.StatusBarPanel
    Friend WithEvents panMidle As System.Windows.Forms.Panel
    Friend WithEvents ImageTool As System.Windows.Forms.ImageList
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ErrInfo As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Source As System.Windows.Forms.StatusBarPanel
    Friend WithEvents UserInfo As System.Windows.Forms.StatusBarPanel
    Friend WithEvents barLeftDockSite As DevComponents.DotNetBar.DockSite
    Friend WithEvents barRightDockSite As DevComponents.DotNetBar.DockSite
    Friend WithEvents barTopDockSite As DevComponents.DotNetBar.DockSite
    Friend WithEvents barBottomDockSite As DevComponents.DotNetBar.DockSite
    Public WithEvents e_Bar As DevComponents.DotNetBar.DotNetBarManager
    Friend WithEvents labCaption As System.Windows.Forms.Label
    Public WithEvents panForm As System.Windows.Forms.Panel
    Public WithEvents picClose As System.Windows.Forms.PictureBox
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClientMain))
        Me.imagesItems = New System.Windows.Forms.ImageList(Me.components)
        Me.imagesGroup = New System.Windows.Forms.ImageList(Me.components)
        Me.stbInfo = New System.Windows.Forms.StatusBar
        Me.ErrInfo = New System.Windows.Forms.StatusBarPanel
        Me.Source = New System.Windows.Forms.StatusBarPanel
        Me.UserInfo = New System.Windows.Forms.StatusBarPanel
        Me.panMidle = New System.Windows.Forms.Panel
        Me.panForm = New System.Windows.Forms.Panel
        Me.picClose = New System.Windows.Forms.PictureBox
        Me.labCaption = New System.Windows.Forms.Label
        Me.bDataUploadMode = New DevComponents.DotNetBar.ButtonItem
        Me.UserRules = New System.Windows.Forms.StatusBarPanel
        Me.ErrorInfo = New System.Windows.Forms.StatusBarPanel
        Me.ImageTool = New System.Windows.Forms.ImageList(Me.components)
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.e_Bar = New DevComponents.DotNetBar.DotNetBarManager(Me.components)
        Me.barBottomDockSite = New DevComponents.DotNetBar.DockSite
        Me.barLeftDockSite = New DevComponents.DotNetBar.DockSite
        Me.barRightDockSite = New DevComponents.DotNetBar.DockSite
        Me.barTopDockSite = New DevComponents.DotNetBar.DockSite
        CType(Me.ErrInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Source, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMidle.SuspendLayout()
        Me.panForm.SuspendLayout()
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserRules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imagesItems
        '
        Me.imagesItems.ImageStream = CType(resources.GetObject("imagesItems.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imagesItems.TransparentColor = System.Drawing.Color.Magenta
        Me.imagesItems.Images.SetKeyName(0, "")
        Me.imagesItems.Images.SetKeyName(1, "")
        Me.imagesItems.Images.SetKeyName(2, "")
        Me.imagesItems.Images.SetKeyName(3, "")
        Me.imagesItems.Images.SetKeyName(4, "")
        Me.imagesItems.Images.SetKeyName(5, "")
        Me.imagesItems.Images.SetKeyName(6, "")
        Me.imagesItems.Images.SetKeyName(7, "")
        Me.imagesItems.Images.SetKeyName(8, "")
        '
        'imagesGroup
        '
        Me.imagesGroup.ImageStream = CType(resources.GetObject("imagesGroup.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imagesGroup.TransparentColor = System.Drawing.Color.Transparent
        Me.imagesGroup.Images.SetKeyName(0, "")
        Me.imagesGroup.Images.SetKeyName(1, "")
        Me.imagesGroup.Images.SetKeyName(2, "")
        Me.imagesGroup.Images.SetKeyName(3, "")
        '
        'stbInfo
        '
        Me.stbInfo.Location = New System.Drawing.Point(0, 503)
        Me.stbInfo.Name = "stbInfo"
        Me.stbInfo.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.ErrInfo, Me.Source, Me.UserInfo})
        Me.stbInfo.ShowPanels = True
        Me.stbInfo.Size = New System.Drawing.Size(781, 22)
        Me.stbInfo.TabIndex = 20
        '
        'ErrInfo
        '
        Me.ErrInfo.Name = "ErrInfo"
        '
        'Source
        '
        Me.Source.Name = "Source"
        '
        'UserInfo
        '
        Me.UserInfo.Name = "UserInfo"
        '
        'panMidle
        '
        Me.panMidle.Controls.Add(Me.panForm)
        Me.panMidle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMidle.Location = New System.Drawing.Point(192, 43)
        Me.panMidle.Name = "panMidle"
        Me.panMidle.Size = New System.Drawing.Size(589, 460)
        Me.panMidle.TabIndex = 21
        '
        'panForm
        '
        Me.panForm.Controls.Add(Me.picClose)
        Me.panForm.Controls.Add(Me.labCaption)
        Me.panForm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panForm.Location = New System.Drawing.Point(0, 0)
        Me.panForm.Name = "panForm"
        Me.panForm.Size = New System.Drawing.Size(589, 460)
        Me.panForm.TabIndex = 25
        '
        'picClose
        '
        Me.picClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.picClose.Image = CType(resources.GetObject("picClose.Image"), System.Drawing.Image)
        Me.picClose.Location = New System.Drawing.Point(572, 2)
        Me.picClose.Name = "picClose"
        Me.picClose.Size = New System.Drawing.Size(16, 16)
        Me.picClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picClose.TabIndex = 42
        Me.picClose.TabStop = False
        Me.picClose.Visible = False
        '
        'labCaption
        '
        Me.labCaption.BackColor = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.labCaption.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labCaption.Dock = System.Windows.Forms.DockStyle.Top
        Me.labCaption.ForeColor = System.Drawing.Color.Yellow
        Me.labCaption.Location = New System.Drawing.Point(0, 0)
        Me.labCaption.Name = "labCaption"
        Me.labCaption.Size = New System.Drawing.Size(589, 19)
        Me.labCaption.TabIndex = 40
        Me.labCaption.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'bDataUploadMode
        '
        Me.bDataUploadMode.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.bDataUploadMode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bDataUploadMode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.bDataUploadMode.HotFontUnderline = True
        Me.bDataUploadMode.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(126, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(124, Byte), Integer))
        Me.bDataUploadMode.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.bDataUploadMode.ImageIndex = 8
        Me.bDataUploadMode.Name = "bDataUploadMode"
        Me.bDataUploadMode.Text = "数据上传模式设置"
        '
        'UserRules
        '
        Me.UserRules.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.UserRules.Name = "UserRules"
        Me.UserRules.Width = 344
        '
        'ErrorInfo
        '
        Me.ErrorInfo.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.ErrorInfo.Name = "ErrorInfo"
        Me.ErrorInfo.Width = 344
        '
        'ImageTool
        '
        Me.ImageTool.ImageStream = CType(resources.GetObject("ImageTool.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageTool.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageTool.Images.SetKeyName(0, "")
        Me.ImageTool.Images.SetKeyName(1, "")
        Me.ImageTool.Images.SetKeyName(2, "")
        Me.ImageTool.Images.SetKeyName(3, "")
        Me.ImageTool.Images.SetKeyName(4, "")
        Me.ImageTool.Images.SetKeyName(5, "Mac OS X Modern Icon 23.ico")
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Gray
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label14.Location = New System.Drawing.Point(192, 41)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(589, 2)
        Me.Label14.TabIndex = 41
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Location = New System.Drawing.Point(192, 502)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(589, 1)
        Me.Label6.TabIndex = 42
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'e_Bar
        '
        Me.e_Bar.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.F1)
        Me.e_Bar.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlC)
        Me.e_Bar.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlA)
        Me.e_Bar.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlV)
        Me.e_Bar.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlX)
        Me.e_Bar.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlZ)
        Me.e_Bar.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Del)
        Me.e_Bar.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Ins)
        Me.e_Bar.BottomDockSite = Me.barBottomDockSite
        Me.e_Bar.DefinitionName = "frmClientMain.e_Bar.xml"
        Me.e_Bar.Images = Me.ImageTool
        Me.e_Bar.LeftDockSite = Me.barLeftDockSite
        Me.e_Bar.ParentForm = Me
        Me.e_Bar.RightDockSite = Me.barRightDockSite
        Me.e_Bar.TopDockSite = Me.barTopDockSite
        '
        'barBottomDockSite
        '
        Me.barBottomDockSite.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.barBottomDockSite.BackgroundImageAlpha = CType(255, Byte)
        Me.barBottomDockSite.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barBottomDockSite.Location = New System.Drawing.Point(0, 503)
        Me.barBottomDockSite.Name = "barBottomDockSite"
        Me.barBottomDockSite.Size = New System.Drawing.Size(781, 0)
        Me.barBottomDockSite.TabIndex = 46
        Me.barBottomDockSite.TabStop = False
        '
        'barLeftDockSite
        '
        Me.barLeftDockSite.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.barLeftDockSite.BackgroundImageAlpha = CType(255, Byte)
        Me.barLeftDockSite.Dock = System.Windows.Forms.DockStyle.Left
        Me.barLeftDockSite.Location = New System.Drawing.Point(0, 41)
        Me.barLeftDockSite.Name = "barLeftDockSite"
        Me.barLeftDockSite.Size = New System.Drawing.Size(192, 462)
        Me.barLeftDockSite.TabIndex = 43
        Me.barLeftDockSite.TabStop = False
        '
        'barRightDockSite
        '
        Me.barRightDockSite.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.barRightDockSite.BackgroundImageAlpha = CType(255, Byte)
        Me.barRightDockSite.Dock = System.Windows.Forms.DockStyle.Right
        Me.barRightDockSite.Location = New System.Drawing.Point(781, 41)
        Me.barRightDockSite.Name = "barRightDockSite"
        Me.barRightDockSite.Size = New System.Drawing.Size(0, 462)
        Me.barRightDockSite.TabIndex = 44
        Me.barRightDockSite.TabStop = False
        '
        'barTopDockSite
        '
        Me.barTopDockSite.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.barTopDockSite.BackgroundImageAlpha = CType(255, Byte)
        Me.barTopDockSite.Dock = System.Windows.Forms.DockStyle.Top
        Me.barTopDockSite.Location = New System.Drawing.Point(0, 0)
        Me.barTopDockSite.Name = "barTopDockSite"
        Me.barTopDockSite.Size = New System.Drawing.Size(781, 41)
        Me.barTopDockSite.TabIndex = 45
        Me.barTopDockSite.TabStop = False
        '
        'frmClientMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(781, 525)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.panMidle)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.barLeftDockSite)
        Me.Controls.Add(Me.barRightDockSite)
        Me.Controls.Add(Me.barTopDockSite)
        Me.Controls.Add(Me.barBottomDockSite)
        Me.Controls.Add(Me.stbInfo)
        Me.MinimumSize = New System.Drawing.Size(712, 480)
        Me.Name = "frmClientMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "机修业治安管理系统(企业端)"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.ErrInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Source, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMidle.ResumeLayout(False)
        Me.panForm.ResumeLayout(False)
        Me.panForm.PerformLayout()
        CType(Me.picClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserRules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
