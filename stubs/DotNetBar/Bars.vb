' Stand-in for the commercial bar/explorer library DevComponents.DotNetBar: a small working
' replacement written from this project's callers (frmClientMain, frmNavigation, IPlug).
' This file: DotNetBarManager (reads the bar definition, shows the bars in the form's dock
' sites), Bar, DockSite and ExplorerBar.
'
' Bar definition (DefinitionName, a file in the program's folder), the stand-in's own format:
'   <bars>
'     <bar dock="Top|Left|Right|Bottom">
'       <button name="..." text="..." />       a ButtonItem; a click raises ItemClick
'       <container name="..." text="..." />    a DockContainerItem; ContainerLoadControl fills it
'     </bar>
'   </bars>
' A bar of buttons is a row of buttons; a bar of containers is a row of page buttons under the
' page shown. Every button is named like its item.

Namespace DevComponents.DotNetBar

    Public Class Bar
        Public ReadOnly Items As New ItemCollection
        Friend Dock As DockStyle
    End Class

    ''' <summary>A side of the form where the manager puts its bars.</summary>
    Public Class DockSite
        Inherits Panel
        Public BackgroundImageAlpha As Byte = 255
    End Class

    Public Class DotNetBarManager
        Inherits System.ComponentModel.Component

        Private mDefinitionName As String
        Private mParentForm As Form
        Public ReadOnly AutoDispatchShortcuts As New List(Of eShortcut)
        Public ReadOnly Bars As New Collection(Of Bar)
        Public TopDockSite As DockSite
        Public BottomDockSite As DockSite
        Public LeftDockSite As DockSite
        Public RightDockSite As DockSite
        Public Images As ImageList

        ''' <summary>A bar button was clicked; sender is its item.</summary>
        Public Event ItemClick As EventHandler
        ''' <summary>A DockContainerItem is being shown; sender is the item, whose Control the handler sets.</summary>
        Public Event ContainerLoadControl As EventHandler

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>Setting the name reads the bars from that file at once.</summary>
        Public Property DefinitionName() As String
            Get
                Return mDefinitionName
            End Get
            Set(ByVal value As String)
                mDefinitionName = value
                Bars.Clear()
                Dim doc As New Xml.XmlDocument
                doc.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, value))
                For Each xb As Xml.XmlElement In doc.DocumentElement.SelectNodes("bar")
                    Dim b As New Bar
                    b.Dock = [Enum].Parse(GetType(DockStyle), xb.GetAttribute("dock"))
                    For Each xi As Xml.XmlElement In xb.SelectNodes("button|container")
                        Dim i As BaseItem = If(xi.Name = "button", CType(New ButtonItem, BaseItem), New DockContainerItem)
                        i.Name = xi.GetAttribute("name")
                        i.Text = xi.GetAttribute("text")
                        b.Items.Add(i)
                    Next
                    Bars.Add(b)
                Next
            End Set
        End Property

        ''' <summary>The bars are shown when this form loads.</summary>
        Public Property ParentForm() As Form
            Get
                Return mParentForm
            End Get
            Set(ByVal value As Form)
                If mParentForm IsNot Nothing Then RemoveHandler mParentForm.Load, AddressOf ShowBars
                mParentForm = value
                If value IsNot Nothing Then AddHandler value.Load, AddressOf ShowBars
            End Set
        End Property

        Private Sub ShowBars(ByVal sender As Object, ByVal e As EventArgs)
            For Each b As Bar In Bars
                Dim site As DockSite = Nothing
                Select Case b.Dock
                    Case DockStyle.Top : site = TopDockSite
                    Case DockStyle.Bottom : site = BottomDockSite
                    Case DockStyle.Left : site = LeftDockSite
                    Case DockStyle.Right : site = RightDockSite
                End Select
                If site Is Nothing Then Continue For
                Dim pages As New Panel With {.Dock = DockStyle.Fill}
                Dim row As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False}
                Dim containers As New List(Of DockContainerItem)
                For Each i As BaseItem In b.Items
                    Dim item As BaseItem = i
                    Dim btn As Button = item.MakeButton(Images)
                    If TypeOf item Is DockContainerItem Then
                        Dim c As DockContainerItem = item
                        c.Page = New Panel With {.Dock = DockStyle.Fill}
                        item.Show(c.Page)
                        pages.Controls.Add(c.Page)
                        AddHandler btn.Click, Sub(s As Object, ev As EventArgs) c.Page.BringToFront()
                        containers.Add(c)
                    Else
                        AddHandler btn.Click, Sub(s As Object, ev As EventArgs) RaiseEvent ItemClick(item, EventArgs.Empty)
                    End If
                    row.Controls.Add(btn)
                Next
                If containers.Count > 0 Then
                    row.Dock = DockStyle.Bottom
                    row.AutoSize = True
                    site.Controls.Add(pages)
                End If
                site.Controls.Add(row)
                For Each c As DockContainerItem In containers
                    RaiseEvent ContainerLoadControl(c, EventArgs.Empty)
                Next
            Next
        End Sub
    End Class

    ''' <summary>A column of groups: each a header with its text and a list of its item buttons.</summary>
    Public Class ExplorerBar
        Inherits Panel
        Public ReadOnly Groups As New ItemCollection
        Public ReadOnly BackgroundStyle As New ItemStyle
        Public Images As ImageList
        Public GroupImages As ImageList
        Public GroupSpacing As Integer
        Public ThemeAware As Boolean
        Private mShown As Boolean

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            If mShown Then Exit Sub
            mShown = True
            AutoScroll = True
            BackgroundStyle.ApplyTo(Me)
            If BackgroundStyle.Border = eBorderType.SingleLine Then BorderStyle = BorderStyle.FixedSingle
            Dim w As Integer = ClientSize.Width - 2 * GroupSpacing
            Dim y As Integer = GroupSpacing
            For Each g As ExplorerBarGroupItem In Groups
                Dim head As New Label With {.Text = g.Text, .Location = New Point(GroupSpacing, y), .Size = New Size(w, 24), .TextAlign = ContentAlignment.MiddleLeft, .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right}
                g.HeaderStyle.ApplyTo(head)
                Dim body As New Panel With {.Location = New Point(GroupSpacing, y + 24), .Width = w, .Anchor = head.Anchor}
                g.BackgroundStyle.ApplyTo(body)
                If g.BackgroundStyle.Border = eBorderType.SingleLine Then body.BorderStyle = BorderStyle.FixedSingle
                Dim by As Integer = 2
                For Each i As BaseItem In g.SubItems
                    Dim btn As Button = i.MakeButton(Images)
                    btn.AutoSize = False
                    btn.Bounds = New Rectangle(4, by, w - 10, 24)
                    btn.TextAlign = ContentAlignment.MiddleLeft
                    btn.ImageAlign = ContentAlignment.MiddleLeft
                    body.Controls.Add(btn)
                    by += 26
                Next
                body.Height = by + 2
                g.Show(head)
                g.Show(body)
                Controls.Add(head)
                Controls.Add(body)
                y += 24 + body.Height + GroupSpacing
            Next
        End Sub
    End Class

End Namespace
