' Builds a two-level DevComponents explorer-bar menu from a collection of ConfigSysInfo records,
' and opens plug-in forms from DLLs when a menu button is clicked. Grade 1 records become groups.
' Records whose ParentID equals a group's PKID become buttons in that group, filtered by the
' user's RightColl, UserName and IsMakeup. Each button carries its record's PKID in its tooltip;
' the click path reads it back, finds the record and creates the named type by reflection, passing
' the user object to its constructor. Embedded forms are kept in the user's FormsColl and the
' record's FormObject, so a later click reuses the same instance.
Imports DevComponents.DotNetBar
Namespace TorriZa.PlugIn
Partial Public Class frmNavigation

    ''' <summary>
    ''' Stores the parent window, record collection and user object before building the bar, because
    ''' the fill methods read cUserInfo for filtering and the click path later uses all three.
    ''' </summary>
    Public Sub New(ByVal ParentForm As PlugIn.UserBase.frmClientMain, ByVal lvConfig As Collection, ByVal lvUserInfo As Object)
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化

        cParentForm = ParentForm
        cConfigSysInfoColl = lvConfig
        cUserInfo = lvUserInfo
        ' Groups are added without clearing MainexplorerBar, so running this a second time would
        ' add every group again.
        FillExploerBarFirst(cConfigSysInfoColl)

    End Sub

    ''' <summary>
    ''' Every record, used both to build the bar and to find a record by PKID on click. ShowForm
    ''' removes and re-adds records under the string form of their PKID, so it expects the
    ''' collection to be keyed that way.
    ''' </summary>
    Private cConfigSysInfoColl As New Collection
    ''' <summary>
    ''' Cache from DLL path to loaded Assembly, filled by GetAssembly.
    ''' </summary>
    Private cIsLoadAssembly As New Hashtable
    Private cResHas As Hashtable
    ''' <summary>
    ''' Late-bound user object: RightColl, UserName, IsMakeup, UnitCode, FormsColl, ParentForm and
    ''' ShowErrRecord are all resolved by name at run time.
    ''' </summary>
    Private cUserInfo As Object

    Private cParentForm As UserBase.frmClientMain
    ''' <summary>
    ''' Folder against which each record's DllName is resolved.
    ''' </summary>
    Private cLocalPath As String = Application.StartupPath

    ''' <summary>
    ''' Each group is filled right after it is added, so groups and their buttons keep collection
    ''' order.
    ''' </summary>
    Private Sub FillExploerBarFirst(ByVal lvConfigSysInfoColl As Collection)
        Dim lvConfigSysInfo As ConfigSysInfo
        Dim lvBasicItem As ExplorerBarGroupItem
        For Each lvConfigSysInfo In lvConfigSysInfoColl
            If lvConfigSysInfo.Grade = 1 Then
                lvBasicItem = New ExplorerBarGroupItem
                SetBasicItem(lvBasicItem, lvConfigSysInfo)
                MainexplorerBar.Groups.Add(lvBasicItem)
                ' The group's PKID is the parent id; a record of any grade whose ParentID matches
                ' becomes a button here.
                FillExploerBarSecond(lvConfigSysInfoColl, lvConfigSysInfo.PKID, lvBasicItem)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Applies fixed header and body styling, then copies the display fields: Name is the caption,
    ''' MenuName the item name and Description the tooltip.
    ''' </summary>
    Private Sub SetBasicItem(ByRef lvBasicItem As ExplorerBarGroupItem, ByVal lvConfigSysInfo As ConfigSysInfo)

        With lvBasicItem

            .BackgroundStyle.BackColor1.Alpha = 255
            .BackgroundStyle.BackColor1.Color = System.Drawing.Color.FromArgb(240, 241, 245)
            .BackgroundStyle.BackgroundImageAlpha = 255
            .BackgroundStyle.Border = DevComponents.DotNetBar.eBorderType.SingleLine
            .BackgroundStyle.BorderColor.Alpha = 255
            .BackgroundStyle.BorderColor.Color = System.Drawing.Color.White
            .BackgroundStyle.TextTrimming = System.Drawing.StringTrimming.EllipsisCharacter

            .Expanded = True
            .HeaderHotStyle.BackColor1.Alpha = 255
            .HeaderHotStyle.BackColor1.Color = System.Drawing.Color.White
            .HeaderHotStyle.BackColor2.Alpha = 255
            .HeaderHotStyle.BackColor2.Color = System.Drawing.Color.FromArgb(214, 215, 224)
            .HeaderHotStyle.BackgroundImageAlpha = 255
            .HeaderHotStyle.Border = DevComponents.DotNetBar.eBorderType.None
            .HeaderHotStyle.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
            .HeaderHotStyle.ForeColor.Alpha = 255
            .HeaderHotStyle.ForeColor.Color = System.Drawing.Color.FromArgb(126, 124, 124)
            .HeaderHotStyle.TextTrimming = System.Drawing.StringTrimming.EllipsisCharacter
            .HeaderStyle.BackColor1.Alpha = 255
            .HeaderStyle.BackColor1.Color = System.Drawing.Color.White
            .HeaderStyle.BackColor2.Alpha = 255
            .HeaderStyle.BackColor2.Color = System.Drawing.Color.FromArgb(214, 215, 224)
            .HeaderStyle.BackgroundImageAlpha = 255
            .HeaderStyle.Border = DevComponents.DotNetBar.eBorderType.None
            .HeaderStyle.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
            .HeaderStyle.ForeColor.Alpha = 255
            .HeaderStyle.ForeColor.Color = System.Drawing.Color.FromArgb(63, 61, 61)
            .HeaderStyle.TextTrimming = System.Drawing.StringTrimming.EllipsisCharacter

            .ImageIndex = lvConfigSysInfo.ImagesIndex
            .Name = lvConfigSysInfo.MenuName
            .StockStyle = eExplorerBarStockStyle.None
            .Text = lvConfigSysInfo.Name
            .Tooltip = lvConfigSysInfo.Description
            .ThemeAware = True

        End With

    End Sub
    ''' <summary>
    ''' Flag = True means the record is hidden; each record under ParentID that ends with Flag =
    ''' False gets a button.
    ''' </summary>
    Private Sub FillExploerBarSecond(ByVal lvConfigSysInfoColl As Collection, ByVal ParentID As Short, ByRef lvBasicItem As ExplorerBarGroupItem)
        Dim lvConfigSysInfo As ConfigSysInfo, lvButtonItem As ButtonItem
        Dim Flag As Boolean = False
        For Each lvConfigSysInfo In lvConfigSysInfoColl
            If lvConfigSysInfo.ParentID = ParentID Then
                Flag = False
                ' A case-insensitive match of MenuName in RightColl hides the item, so an empty
                ' RightColl hides nothing.
                For Each tmpRight As String In cUserInfo.RightColl
                    If UCase(tmpRight) = UCase(lvConfigSysInfo.MenuName) Then
                        Flag = True
                        Exit For
                    End If
                Next

                ' For these two menus, the user named ADMIN (in any case) always gets the button,
                ' even when RightColl matches.
                Select Case lvConfigSysInfo.MenuName
                    Case "bUserManage", "bPersonInfo"
                        If UCase(cUserInfo.UserName) = "ADMIN" Then Flag = False
                End Select

                If Flag = False Then
                    ' PKID 26 appears only when IsMakeup is True, and PKID 27 only when it is
                    ' False; every other record that passes the checks above is added.
                    If lvConfigSysInfo.PKID = 26 Then '审核默认
                        ''附加条件，只有高补项目时出现
                        If cUserInfo.IsMakeup = True Then
                            lvButtonItem = New ButtonItem
                            SetButtionItem(lvButtonItem, lvConfigSysInfo)
                            '设置内部子菜单，并将导航栏状态设为普通状态
                            lvBasicItem.SubItems.Add(lvButtonItem)
                        Else
                            '不是功能限制
                        End If
                    ElseIf lvConfigSysInfo.PKID = 27 Then '汇分模板上载
                        ''附加条件，只有非高补项目时出现
                        If cUserInfo.IsMakeup = False Then
                            lvButtonItem = New ButtonItem
                            SetButtionItem(lvButtonItem, lvConfigSysInfo)
                            '设置内部子菜单，并将导航栏状态设为普通状态
                            lvBasicItem.SubItems.Add(lvButtonItem)
                        Else
                            '不是功能限制
                        End If
                    Else '默认
                        lvButtonItem = New ButtonItem
                        SetButtionItem(lvButtonItem, lvConfigSysInfo)
                        '设置内部子菜单，并将导航栏状态设为普通状态
                        lvBasicItem.SubItems.Add(lvButtonItem)
                    End If
                End If
            End If

        Next
    End Sub

    Private Sub SetButtionItem(ByRef lvButtonItem As ButtonItem, ByVal lvConfigSysInfo As ConfigSysInfo)
        With lvButtonItem

            .ButtonStyle = eButtonStyle.ImageAndText
            .Cursor = System.Windows.Forms.Cursors.Hand
            .ForeColor = System.Drawing.Color.FromArgb(63, 61, 61)
            .HotFontUnderline = True
            .HotForeColor = System.Drawing.Color.FromArgb(126, 124, 124)
            .HotTrackingStyle = eHotTrackingStyle.Image
            .ImageIndex = lvConfigSysInfo.ImagesIndex
            .Name = lvConfigSysInfo.MenuName
            ' Drops the first five characters of Name. For example, "成绩管理—成绩合分" has length 9, so
            ' Right keeps the last 4, "成绩合分". A Name shorter than five characters gives a negative
            ' length, and Right throws.
            .Text = Microsoft.VisualBasic.Right(lvConfigSysInfo.Name, Len(lvConfigSysInfo.Name) - 5)
            ' The tooltip holds the PKID as text, and ShowForm reads it back with Val to find the
            ' record, so it must stay numeric.
            .Tooltip = CStr(lvConfigSysInfo.PKID)

            AddHandler .Click, AddressOf Me.DoButtonItemClick
        End With
    End Sub
    Sub DoButtonItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clears status panel 0 so text from the previous function does not stay visible.
        cParentForm.stbInfo.Panels(0).Text = "" '卡文件说明
        ShowForm(sender)
    End Sub
    ''' <summary>
    ''' Stops at the first record with a matching PKID; a record with an empty Location or Type
    ''' opens nothing.
    ''' </summary>
    Private Sub ShowForm(ByVal objButtonItem As Object)
        Dim PKID As Short
        If IsNothing(objButtonItem) = True Then
            Exit Sub
        Else
            ' Val gives 0 for non-numeric text, which then matches only a record whose PKID is 0.
            PKID = Val(objButtonItem.ToolTip)
            Dim _configsysinfo As ConfigSysInfo
            For Each _configsysinfo In cConfigSysInfoColl
                If _configsysinfo.PKID = PKID Then
                    If _configsysinfo.Location <> String.Empty And _configsysinfo.Type <> String.Empty Then
                        ShowForm(_configsysinfo.Location, _configsysinfo.Type, _configsysinfo)
                    End If
                    Exit Sub
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' OpenType 0 embeds the form in the main window, and OpenType 1 shows it as a modal dialog;
    ''' any other value opens nothing. Errors from loading, type lookup or construction are reported
    ''' through AppInfo.
    ''' </summary>
    Private Sub ShowForm(ByVal location As String, ByVal type As String, ByVal lvConfigSysInfo As ConfigSysInfo)
        ' The location argument is replaced by StartupPath plus DllName; the value passed in
        ' served only the caller's emptiness check.
        location = cLocalPath & "\" & lvConfigSysInfo.DllName
        If String.Empty = location Or String.Empty = type Then
            Exit Sub
        Else
            Dim tmpOpenType As Short = lvConfigSysInfo.OpenType
            cUserInfo.ParentForm = cParentForm
            Dim arrList As New ArrayList
            ' These five functions get a mode string before the user object, so their type needs a
            ' public constructor taking both. Every other type needs one taking just the user
            ' object, or CreateInstance throws.
            Select Case Trim(lvConfigSysInfo.Name)
                Case "导入导出—导出教委数据"
                    arrList.Add("教委数据导出")
                    arrList.Add(cUserInfo)
                Case "成绩管理—成绩合分"
                    arrList.Add("成绩合分")
                    arrList.Add(cUserInfo)
                Case "成绩管理—等级填入"
                    arrList.Add("等级填入")
                    arrList.Add(cUserInfo)
                Case "考试管理—考试座次编排"
                    arrList.Add("座次编排")
                    arrList.Add(cUserInfo)
                Case "考试管理—考试开始处理"
                    arrList.Add("考试开始处理")
                    arrList.Add(cUserInfo)
                Case Else
                    arrList.Add(cUserInfo)
            End Select

            Dim args() As Object = arrList.ToArray
            Try
                If lvConfigSysInfo.OpenType = 0 Then
                    cParentForm.labCaption.Text = lvConfigSysInfo.Name
                    '回填到状态栏
                    cParentForm.stbInfo.Panels(1).Text = lvConfigSysInfo.Name
                End If
                '根据功能编号，创建窗体
                Select Case tmpOpenType
                    Case 0
                        '查找窗体
                        Try
                            ' On the first open FormObject is Nothing, so reading its Name throws;
                            ' that failure, like any other lookup failure, leaves Nothing and a
                            ' new instance is created.
                            lvConfigSysInfo.FormObject = cUserInfo.FormsColl.item(lvConfigSysInfo.FormObject.Name.Trim)
                        Catch ex As Exception
                            lvConfigSysInfo.FormObject = Nothing
                        End Try

                        If lvConfigSysInfo.FormObject Is Nothing Then
                            Dim obj As Object = Activator.CreateInstance(GetAssembly(location).GetType(type), _
                            System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public, Nothing, args, Nothing)

                            ' TopLevel must be False before Parent is set, since WinForms will not
                            ' place a top-level form inside another control.
                            obj.TopLevel = False
                            obj.AutoScroll = True
                            obj.FormBorderStyle = FormBorderStyle.None
                            obj.Parent = cParentForm.panForm

                            obj.Dock = DockStyle.Fill
                            Try
                                ' Adds a unit filter if the form has cAppendCondition, doubling
                                ' single quotes. A two-character UnitCode becomes a prefix match:
                                ' "12" gives " AND reg_code LIKE '12%'", while "1203" gives "LIKE
                                ' '1203'". A form without that member throws, and the filter is
                                ' skipped.
                                obj.cAppendCondition = obj.cAppendCondition & (" AND reg_code LIKE '" & Replace(Trim(cUserInfo.UnitCode), "'", "''") & IIf(Len(Trim(cUserInfo.UnitCode)) = 2, "%", "") & "'")
                            Catch ex As Exception
                            End Try
                            obj.BringToFront()
                            obj.Show()

                            lvConfigSysInfo.FormObject = obj
                            ' Re-stores the record under its PKID key so the FormObject persists;
                            ' the record moves to the end of the collection.
                            cConfigSysInfoColl.Remove(CStr(lvConfigSysInfo.PKID))
                            cConfigSysInfoColl.Add(lvConfigSysInfo, CStr(lvConfigSysInfo.PKID))
                            ' The form takes the caption (the record's Name), trimmed, as its
                            ' FormsColl key; the lookup above uses that same key on the next
                            ' click.
                            obj.Name = cParentForm.labCaption.Text
                            cUserInfo.FormsColl.Add(obj, obj.Name.Trim)
                            cUserInfo.ParentForm.picClose.Visible = True
                            Try
                                ' AppTree is enabled only for forms whose CreateTree exists and
                                ' succeeds.
                                obj.CreateTree()
                                cUserInfo.ParentForm.e_Bar.Bars(1).Items("AppTree").Enabled = True
                            Catch ex As Exception
                                cUserInfo.ParentForm.e_Bar.Bars(1).Items("AppTree").Enabled = False
                            End Try
                        Else
                            ' Removing and re-adding the open instance moves it to the last
                            ' position in FormsColl.
                            Dim obj As Object = lvConfigSysInfo.FormObject
                            obj.BringToFront()
                            cUserInfo.FormsColl.Remove(obj.Name.Trim)
                            cUserInfo.FormsColl.Add(obj, obj.Name.Trim)
                            Try
                                obj.CreateTree()
                                cUserInfo.ParentForm.e_Bar.Bars(1).Items("AppTree").Enabled = True
                            Catch ex As Exception
                                cUserInfo.ParentForm.e_Bar.Bars(1).Items("AppTree").Enabled = False
                            End Try
                        End If
                    Case 1
                        ' Dialog forms are created anew on each click and disposed when ShowDialog
                        ' returns, so nothing is cached for them.
                        Dim obj As Object = Activator.CreateInstance(GetAssembly(location).GetType(type), _
                       System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public, Nothing, args, Nothing)
                        obj.ShowDialog()
                        obj.Dispose()
                End Select
                cUserInfo.ShowErrRecord(cUserInfo)
            Catch ex As Exception
                ''显示错误
                cParentForm.AppInfo(ex.Message, ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same reflection load for a ToolBarInfo, but always modal and always passing only the user
    ''' object to the constructor.
    ''' </summary>
    Private Sub ShowForm(ByVal location As String, ByVal type As String, ByVal lvToolBarInfo As ToolBarInfo)
        location = cLocalPath & "\" & lvToolBarInfo.DllName
        If String.Empty = location Or String.Empty = type Then
            Exit Sub
        Else
            cUserInfo.ParentForm = cParentForm
            Dim args() As Object = New Object() {cUserInfo}
            Try
                Dim obj As Object = Activator.CreateInstance(GetAssembly(location).GetType(type), _
                System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public, Nothing, args, Nothing)
                obj.ShowDialog()
                obj.Dispose()
            Catch ex As Exception
                ''显示错误
                cParentForm.AppInfo(ex.Message, ex)
            End Try
        End If
    End Sub

    Private Function GetAssembly(ByVal location As String) As System.Reflection.Assembly
        ' An empty path returns Nothing, and the caller's GetType call on it then throws inside
        ' the caller's Try block.
        If String.Empty = location Then Return Nothing
        ' Each path's assembly is cached once loaded. A failed load is not cached, so it is tried
        ' again on the next click; its error goes to the caller.
        If cIsLoadAssembly.ContainsKey(location) = False Then
            Dim tmpAssembly As System.Reflection.Assembly
            tmpAssembly = System.Reflection.Assembly.LoadFrom(location)
            cIsLoadAssembly.Add(location, tmpAssembly)
        End If
        Return cIsLoadAssembly.Item(location)
    End Function

End Class
End Namespace
