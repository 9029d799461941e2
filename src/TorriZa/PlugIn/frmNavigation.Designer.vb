Namespace TorriZa.PlugIn
Partial Public Class frmNavigation
    Inherits System.Windows.Forms.Form

    '窗体重写 dispose 以清理组件列表。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents MainexplorerBar As DevComponents.DotNetBar.ExplorerBar
    Friend WithEvents ImageTool As System.Windows.Forms.ImageList
    Friend WithEvents imagesGroup As System.Windows.Forms.ImageList
    Friend WithEvents imagesItems As System.Windows.Forms.ImageList
    'Windows 窗体设计器需要该过程。
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNavigation))
        Me.MainexplorerBar = New DevComponents.DotNetBar.ExplorerBar
        Me.ImageTool = New System.Windows.Forms.ImageList(Me.components)
        Me.imagesGroup = New System.Windows.Forms.ImageList(Me.components)
        Me.imagesItems = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'MainexplorerBar
        '
        Me.MainexplorerBar.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        '
        '
        '
        Me.MainexplorerBar.BackgroundStyle.BackColor1.Alpha = CType(255, Byte)
        Me.MainexplorerBar.BackgroundStyle.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.MainexplorerBar.BackgroundStyle.BackColor2.Alpha = CType(255, Byte)
        Me.MainexplorerBar.BackgroundStyle.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(129, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.MainexplorerBar.BackgroundStyle.BackgroundImageAlpha = CType(255, Byte)
        Me.MainexplorerBar.BackgroundStyle.BackgroundImagePosition = DevComponents.DotNetBar.eBackgroundImagePosition.TopRight
        Me.MainexplorerBar.BackgroundStyle.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.MainexplorerBar.BackgroundStyle.BorderColor.Alpha = CType(255, Byte)
        Me.MainexplorerBar.BackgroundStyle.BorderColor.Color = System.Drawing.Color.DarkGray
        Me.MainexplorerBar.BackgroundStyle.TextTrimming = System.Drawing.StringTrimming.EllipsisCharacter
        Me.MainexplorerBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainexplorerBar.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.MainexplorerBar.GroupImages = Me.imagesGroup
        Me.MainexplorerBar.GroupSpacing = 8
        Me.MainexplorerBar.Images = Me.imagesItems
        Me.MainexplorerBar.Location = New System.Drawing.Point(0, 0)
        Me.MainexplorerBar.Name = "MainexplorerBar"
        Me.MainexplorerBar.Size = New System.Drawing.Size(192, 517)
        Me.MainexplorerBar.TabIndex = 14
        Me.MainexplorerBar.TabStop = False
        Me.MainexplorerBar.ThemeAware = True
        '
        'ImageTool
        '
        Me.ImageTool.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageTool.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageTool.ImageStream = CType(resources.GetObject("ImageTool.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageTool.TransparentColor = System.Drawing.Color.Transparent
        '
        'imagesGroup
        '
        Me.imagesGroup.ImageSize = New System.Drawing.Size(36, 36)
        Me.imagesGroup.ImageStream = CType(resources.GetObject("imagesGroup.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imagesGroup.TransparentColor = System.Drawing.Color.Transparent
        '
        'imagesItems
        '
        Me.imagesItems.ImageSize = New System.Drawing.Size(16, 16)
        Me.imagesItems.ImageStream = CType(resources.GetObject("imagesItems.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imagesItems.TransparentColor = System.Drawing.Color.Magenta
        '
        'frmNavigation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(192, 517)
        Me.Controls.Add(Me.MainexplorerBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmNavigation"
        Me.Text = "frmNavigation"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
