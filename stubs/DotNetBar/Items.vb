' Stand-in for the commercial bar/explorer library DevComponents.DotNetBar: a small working
' replacement written from this project's callers (frmClientMain, frmNavigation, IPlug).
' This file: the items (BaseItem, ButtonItem, DockContainerItem, ExplorerBarGroupItem), their
' collection, the style objects and the enums. Each item shows itself as a plain WinForms Button
' named like the item, so a click on it (or Button.PerformClick) raises the item's Click.

Namespace DevComponents.DotNetBar

    Public Enum eButtonStyle
        ImageAndText
    End Enum

    Public Enum eHotTrackingStyle
        Image
    End Enum

    Public Enum eShortcut
        F1
        CtrlA
        CtrlC
        CtrlV
        CtrlX
        CtrlZ
        Del
        Ins
    End Enum

    Public Enum eBorderType
        None
        SingleLine
    End Enum

    Public Enum eExplorerBarStockStyle
        None
    End Enum

    Public Enum eBackgroundImagePosition
        TopRight
    End Enum

    ''' <summary>A colour with its own alpha, as the style objects hold it.</summary>
    Public Class ColorEx
        Public Alpha As Byte = 255
        Public Color As Color = Color.Empty

        Friend Function Value(ByVal fallback As Color) As Color
            If Color.IsEmpty Then Return fallback
            Return Color.FromArgb(Alpha, Color)
        End Function
    End Class

    ''' <summary>Look of a bar, a group header or a group body.</summary>
    Public Class ItemStyle
        Public ReadOnly BackColor1 As New ColorEx
        Public ReadOnly BackColor2 As New ColorEx
        Public ReadOnly BorderColor As New ColorEx
        Public ReadOnly ForeColor As New ColorEx
        Public BackgroundImageAlpha As Byte = 255
        Public BackgroundImagePosition As eBackgroundImagePosition
        Public Border As eBorderType
        Public Font As Font
        Public TextTrimming As StringTrimming

        Friend Sub ApplyTo(ByVal c As Control)
            c.BackColor = BackColor1.Value(c.BackColor)
            c.ForeColor = ForeColor.Value(c.ForeColor)
            If Font IsNot Nothing Then c.Font = Font
        End Sub
    End Class

    ''' <summary>Items of a bar, a group or an explorer bar, by index or by name.</summary>
    Public Class ItemCollection
        Inherits Collection(Of BaseItem)

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As BaseItem
            Get
                For Each i As BaseItem In Me
                    If i.Name = name Then Return i
                Next
                Throw New ArgumentException("No item named " & name)
            End Get
        End Property
    End Class

    Public Class BaseItem
        Private Shared sTips As ToolTip
        Private mEnabled As Boolean = True
        Private mDisplayed As Boolean = True
        Private mSubItems As ItemCollection
        ' The controls that show this item; Enabled and Displayed are passed on to them.
        Friend ReadOnly Views As New List(Of Control)

        Public Name As String = ""
        Public Text As String = ""
        Public Tooltip As String = ""
        Public ImageIndex As Integer = -1
        Public SystemItem As Boolean
        Public Event Click As EventHandler

        Public Property Enabled() As Boolean
            Get
                Return mEnabled
            End Get
            Set(ByVal value As Boolean)
                mEnabled = value
                For Each c As Control In Views
                    c.Enabled = value
                Next
            End Set
        End Property

        Public Property Displayed() As Boolean
            Get
                Return mDisplayed
            End Get
            Set(ByVal value As Boolean)
                mDisplayed = value
                For Each c As Control In Views
                    c.Visible = value
                Next
            End Set
        End Property

        Public ReadOnly Property SubItems() As ItemCollection
            Get
                If mSubItems Is Nothing Then mSubItems = New ItemCollection
                Return mSubItems
            End Get
        End Property

        Friend Sub Show(ByVal c As Control)
            c.Enabled = mEnabled
            c.Visible = mDisplayed
            Views.Add(c)
        End Sub

        ''' <summary>The button that shows this item; its click raises Click (sender = the item).</summary>
        Friend Overridable Function MakeButton(ByVal images As ImageList) As Button
            Dim b As New Button
            b.Name = Name
            b.Text = Text
            b.AutoSize = True
            b.FlatStyle = FlatStyle.Flat
            b.FlatAppearance.BorderSize = 0
            b.TextImageRelation = TextImageRelation.ImageBeforeText
            If images IsNot Nothing AndAlso ImageIndex >= 0 AndAlso ImageIndex < images.Images.Count Then b.Image = images.Images(ImageIndex)
            If Tooltip <> "" Then
                If sTips Is Nothing Then sTips = New ToolTip
                sTips.SetToolTip(b, Tooltip)
            End If
            AddHandler b.Click, Sub(s As Object, e As EventArgs) RaiseEvent Click(Me, EventArgs.Empty)
            Show(b)
            Return b
        End Function
    End Class

    Public Class ButtonItem
        Inherits BaseItem
        Public ButtonStyle As eButtonStyle
        Public Cursor As Cursor
        Public ForeColor As Color = Color.Empty
        Public HotFontUnderline As Boolean
        Public HotForeColor As Color = Color.Empty
        Public HotTrackingStyle As eHotTrackingStyle

        Friend Overrides Function MakeButton(ByVal images As ImageList) As Button
            Dim b As Button = MyBase.MakeButton(images)
            If Cursor IsNot Nothing Then b.Cursor = Cursor
            If Not ForeColor.IsEmpty Then b.ForeColor = ForeColor
            Return b
        End Function
    End Class

    ''' <summary>A page of a dock bar; shows the Control that is set (e.g. a non-top-level form) filling the page.</summary>
    Public Class DockContainerItem
        Inherits BaseItem
        Private mControl As Control
        Friend Page As Panel

        Public Property Control() As Control
            Get
                Return mControl
            End Get
            Set(ByVal value As Control)
                mControl = value
                If Page Is Nothing Or value Is Nothing Then Exit Property
                Page.Controls.Clear()
                value.Dock = DockStyle.Fill
                Page.Controls.Add(value)
                value.Show()
            End Set
        End Property
    End Class

    Public Class ExplorerBarGroupItem
        Inherits BaseItem
        Public Expanded As Boolean
        Public StockStyle As eExplorerBarStockStyle
        Public ThemeAware As Boolean
        Public ReadOnly HeaderStyle As New ItemStyle
        Public ReadOnly HeaderHotStyle As New ItemStyle
        Public ReadOnly BackgroundStyle As New ItemStyle
    End Class

End Namespace
