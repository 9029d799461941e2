' Hosts the application's main window. On construction it reads SysConfig.xml into two
' collections: navigation entries keyed by PKID and toolbar entries keyed by TPKID. Docked tree
' panes, menus and toolbar buttons then use those entries to find a plug-in DLL and a type name.
' ShowForm loads that DLL once through GetAssembly and creates the type with the shared user-info
' object as its only constructor argument. The new form is either embedded in panForm and cached
' on its entry, or shown as a modal dialog. Errors from these paths go to AppInfo, which shows
' them in the status bar.
Imports System.Reflection
Imports TorriZa.BasicClass2.Common

Namespace TorriZa.PlugIn.UserBase
Public Class frmClientMain
#Region "窗体生成代码"
    Private Const APP_CAPTION As String = "甘肃省普通高中会考管理系统—教委版"        '应用程序标题名称
    Private Const NAVIGATION_CAPTION As String = "功能导航"
    Private fUActive As Boolean                     '是否激活
    ''' <summary>
    ''' Public handle to the file-tree pane. innetTree and OtherInnetTree replace it with a new
    ''' frmBarTree each time such a pane is loaded.
    ''' </summary>
    Public Explorer As frmBarTree

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The user-info object is late-bound. Its resource table must be read and the object stored
    ''' before InitializeTree, because the tree setup reads AppPath from cUserInfo.
    ''' </summary>
    Public Sub New(ByVal lvUserInfo As Object)
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        cResHas = lvUserInfo.ResHas
        cUserInfo = lvUserInfo
        InitializeTree()
    End Sub

#End Region

    '**************************************定义一些常用的全局变量********************************************'
    Private cConfigSysInfoColl As Collection = New Collection    '保存配置文件中 SysInfo 表的信息 
    ''' <summary>
    ''' Filled by CreateToolBarInfo and keyed by TPKID. The menu handlers and the Load check search
    ''' it by entry Name.
    ''' </summary>
    Private cToolBarInfoColl As Collection = New Collection    '保工具栏信息集合
    ''' <summary>
    ''' Maps a full DLL path to its loaded Assembly, so GetAssembly loads each plug-in file once.
    ''' </summary>
    Private cIsLoadAssembly As Hashtable = New Hashtable()      '保存是否已经加载的窗体
    Private cResHas As Hashtable      '该集合保存了程序中所用到的所有资源
    Private cUserInfo As Object       '保存了该系统所用到的所有用户信息
    ''' <summary>
    ''' Base directory for every plug-in path: each ShowForm joins it with the entry's DllName.
    ''' </summary>
    Private cLocalPath As String = Application.StartupPath  '系统启动目录
    '**************************************定义一些常用的全局变量********************************************'
    ''' <summary>
    ''' 初始化导航树
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeTree()
        Dim lvConfig As New Config
        ' Relies on the AppPath stored by the constructor. A missing or malformed file throws out
        ' of the constructor.
        lvConfig.ReadXml(cUserInfo.AppPath & "\SysConfig.xml")
        CreateConfigSysInfo(lvConfig)
    End Sub
    ''' <summary>
    ''' 用于初始化保存从配置文件 SysInfo 表中取出的所有信息的集合 cConfigSysInfoColl
    ''' </summary>
    ''' <param name="lvConfig"></param>
    ''' <remarks></remarks>
    Private Sub CreateConfigSysInfo(ByVal lvConfig As Config)
        Dim lvConfigSysInfo As ConfigSysInfo
        Dim lvRows As Config.SysInfoRow
        ' The navigation collection is rebuilt from scratch here. The toolbar collection below is
        ' appended to instead.
        cConfigSysInfoColl = New Collection()
        Dim lvTable As Config.SysInfoDataTable = lvConfig.Tables("SysInfo")
        ' An empty filter with sort "PKID" returns every row in ascending PKID order. That makes
        ' the collection, and so the navigation tree fed from it, follow PKID order.
        Dim lvFindRows() As DataRow = lvTable.Select("", "PKID")
        For Each lvRows In lvFindRows
            lvConfigSysInfo = New ConfigSysInfo
            With lvConfigSysInfo
                .PKID = lvRows.PKID
                .Name = lvRows.Name
                .Description = lvRows.Description
                .Location = lvRows.Location
                .Type = lvRows.Type
                .Grade = lvRows.Grade
                .ParentID = lvRows.ParentID
                .SystemID = lvRows.SystemID
                .ImagesIndex = lvRows.ImagesIndex
                .OpenType = lvRows.OpenType
                .MenuName = lvRows.MenuName
                .DllName = lvRows.DllName
            End With
            ' PKID becomes the string key. A duplicate PKID makes Add throw, which aborts the
            ' constructor.
            cConfigSysInfoColl.Add(lvConfigSysInfo, lvRows.PKID)
        Next
        ' Toolbar entries are built only after all navigation entries have loaded, from the
        ' SysToolBar table of the same file.
        CreateToolBarInfo(lvConfig.Tables("SysToolBar"))
    End Sub

   
    Private Sub CreateToolBarInfo(ByVal lvTable As DataTable)
        Dim lvRows As Config.SysToolBarRow
        Dim lvToolBarInfo As ToolBarInfo
        For Each lvRows In lvTable.Rows
            lvToolBarInfo = New ToolBarInfo
            With lvToolBarInfo
                .TPKID = lvRows.TPKID
                .Name = lvRows.Name
                .Description = lvRows.Description
                .Location = lvRows.Location
                .Type = lvRows.Type
                .SystemID = lvRows.SystemID
                .OpenType = lvRows.OpenType
                .DllName = lvRows.DllName
            End With
            ' Keyed by TPKID, so a duplicate TPKID throws. Rows keep the table's order because no
            ' sort is applied.
            cToolBarInfoColl.Add(lvToolBarInfo, lvRows.TPKID)
        Next
    End Sub

    Private Sub innetTree(ByRef sender As Object)
        Dim lv_DockContainer As DevComponents.DotNetBar.DockContainerItem
        Dim objDockItem As DevComponents.DotNetBar.BaseItem = CType(sender, DevComponents.DotNetBar.BaseItem)
        ' The dock item named "AppTree" gets the file tree. Any other dock container gets the
        ' navigation form, which receives this window and the navigation collection so its clicks
        ' can come back here.
        Select Case objDockItem.Name
            Case "AppTree"
                lv_DockContainer = objDockItem
                Me.Explorer = New frmBarTree(cUserInfo)
                ' A form must stop being top-level before it can be set as a child control of a
                ' dock container. Windows Forms rejects adding a top-level form to a container.
                Me.Explorer.TopLevel = False
                lv_DockContainer.Control = Me.Explorer
                objDockItem.Displayed = True
            Case Else
                lv_DockContainer = objDockItem
                Dim frmNavigationTree As New frmNavigation(Me, cConfigSysInfoColl, cUserInfo)
                frmNavigationTree.TopLevel = False
                lv_DockContainer.Control = frmNavigationTree
                objDockItem.Displayed = True
        End Select
    End Sub
    ''' <summary>
    ''' 当将其它窗体中的文件夹拖到启航插件菜单时，该函数用于对加载进来的文件夹的处理
    ''' </summary>
    ''' <param name="Item"></param>
    ''' <remarks></remarks>
    Public Sub OtherInnetTree(ByRef Item As DevComponents.DotNetBar.BaseItem)
        Dim lv_DockContainer As DevComponents.DotNetBar.DockContainerItem
        lv_DockContainer = Item
        ' Same as the "AppTree" branch of innetTree, but the caller supplies the dock item.
        ' Explorer is replaced by the new tree.
        Me.Explorer = New frmBarTree(cUserInfo)
        Me.Explorer.TopLevel = False
        lv_DockContainer.Control = Me.Explorer
        Item.Displayed = True
    End Sub
    ''' <summary>
    ''' 在窗体底下状态栏显示一些系统信息、如错误信息(提示用户的登陆信息)
    ''' </summary>
    ''' <param name="strErrInfo">文本信息</param>
    ''' <param name="innerException">发生异常时的信息</param>
    ''' <remarks></remarks>
    Public Sub AppInfo(ByVal strErrInfo As String, Optional ByVal innerException As Exception = Nothing)
        Dim i As Int16
        ' The first two characters of the message pick the icon level: the info, warning and error
        ' prefixes map to 0, 1 and 2. For example, a message starting with the error prefix
        ' selects icoError. Any other text, including the Load "ready" message, falls back to
        ' icoInfo.
        Select Case Microsoft.VisualBasic.Left(strErrInfo, 2)
            Case "提示"
                i = 0
            Case "警告"
                i = 1
            Case "错误"
                i = 2
            Case Else
                i = 0
        End Select
        With stbInfo
            Select Case i
                Case 0
                    .Panels(0).Icon = cResHas("icoInfo")
                Case 1
                    .Panels(0).Icon = cResHas("icoWarn")
                Case 2
                    .Panels(0).Icon = cResHas("icoError")
                Case Else
                    .Panels(0).Icon = cResHas("icoInfo")
            End Select

            ' A message that contains the date-entry phrase at an index above zero is replaced by
            ' a fixed date-format hint.
            If strErrInfo.IndexOf("输入日期") > 0 Then
                strErrInfo = "必须输入日期格式 YYYY/MM/DD 例如 1998/07/08 !!  "
            End If
            .Panels(0).Text = strErrInfo
        End With
    End Sub

    Private Function CheckConfig() As Boolean
        Dim lvTableName As String
        Dim lvDataColumn As DataColumn
        Dim lvSetUPConfig As New DataSet()
        lvTableName = "EduInfo"
        Try
           
            ' Only the first row of the EduInfo table is checked. A missing file, table or row
            ' throws, and the error is rethrown carrying just its message.
            lvSetUPConfig.ReadXml(cUserInfo.AppPath & "\Config.xml")
            For Each lvDataColumn In lvSetUPConfig.Tables(lvTableName).Columns
                ' A single empty column value makes the whole configuration count as incomplete.
                ' The Load handler then opens the system-settings dialog.
                If CommonFunction.CheckNull(lvSetUPConfig.Tables(lvTableName).Rows(0)(lvDataColumn), True, True) = "" Then
                    Return False
                End If
            Next
            Return True
        Catch lvEx As Exception
            Throw New Exception(lvEx.Message)
        End Try
    End Function

    Private Sub ShowForm(ByVal objButtonItem As Object)
        If IsNothing(objButtonItem) Then Exit Sub
        Dim lvShortId As Int16
        ' Val reads the leading digits of the button's ToolTip as the navigation PKID. For
        ' example, "12" gives 12, and text with no leading digits gives 0.
        lvShortId = Val(objButtonItem.ToolTip)
        Dim lvConfigSysInfo As ConfigSysInfo
        For Each lvConfigSysInfo In cConfigSysInfoColl
            If lvConfigSysInfo.PKID = lvShortId Then
                ' Entries without a Location or a Type are treated as folder nodes. The loop stops
                ' at the first PKID match whether or not a form opens.
                If String.Empty <> lvConfigSysInfo.Location And String.Empty <> lvConfigSysInfo.Type Then
                    ShowForm(lvConfigSysInfo.Location, lvConfigSysInfo.Type, lvConfigSysInfo)
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' 该函数用于显示出程序集中的窗体
    ''' </summary>
    ''' <param name="location"></param>
    ''' <param name="type"></param>
    ''' <param name="lvConfigSysInfo"></param>
    ''' <remarks></remarks>
    Private Sub ShowForm(ByVal location As String, ByVal type As String, ByVal lvConfigSysInfo As ConfigSysInfo)
        ' The location argument only gates the call in the caller. The DLL path is rebuilt here
        ' from the startup directory and DllName. For example, "C:\App" and "Exam.dll" give
        ' "C:\App\Exam.dll".
        location = cLocalPath & "\" & lvConfigSysInfo.DllName
        Dim objForm As Object
        Dim mObject As Object

        If (String.Empty = location) Or (String.Empty = type) Then Exit Sub

        Dim intType As Int16 = lvConfigSysInfo.OpenType

        '将主窗体对象放入到UserInfo中，这样可以使其它窗体在打开时，不管是模式窗体，还是非模式窗体，都可以使
        '它们拥有唯一的主窗体。
        cUserInfo.ParentForm = Me
        Dim Parameters() As Object = New Object() {cUserInfo}
        Try
            ' Only embedded forms update the caption and the status bar's second panel. Modal
            ' dialogs leave them unchanged.
            If lvConfigSysInfo.OpenType = 0 Then
                labCaption.Text = lvConfigSysInfo.Name
                stbInfo.Panels(1).Text = lvConfigSysInfo.Name
            End If
            Select Case intType
                Case 0 '窗体 
                    ' The first click creates the form and embeds it to fill panForm. Later clicks
                    ' reuse the cached instance and only bring it to the front.
                    If lvConfigSysInfo.FormObject Is Nothing Then
                        mObject = Activator.CreateInstance(GetAssembly(location).GetType(type), BindingFlags.Public Or BindingFlags.Instance, Nothing, Parameters, Nothing)
                        With mObject
                            .TopLevel = False
                            .AutoScroll = True
                            .FormBorderStyle = windows.Forms.FormBorderStyle.None
                            .Parent = panForm  '指定窗体的上级
                            .Dock = DockStyle.Fill
                            .BringToFront()
                            .Show()
                        End With
                        '这样就保存了导航树上的已经打开的窗体对象
                        lvConfigSysInfo.FormObject = mObject
                        '将已打开的窗体重新放入集合中，把没打开之前的集合项取出，把打开了的集合项再放入进去。这样就将未打开前
                        '的集合项转换成已打开后的集合项
                        cConfigSysInfoColl.Remove(CStr(lvConfigSysInfo.PKID))
                        ' Re-adding puts the entry at the end of the collection under the same
                        ' key, so later enumeration finds the cached FormObject.
                        cConfigSysInfoColl.Add(lvConfigSysInfo, lvConfigSysInfo.PKID)
                    Else
                        mObject = lvConfigSysInfo.FormObject
                        mObject.BringToFront()
                    End If
                Case 1 '模式窗体
                    ' A modal form is created fresh on every click and disposed once the dialog
                    ' closes. Nothing is cached for it.
                    objForm = Activator.CreateInstance(GetAssembly(location).GetType(type), BindingFlags.Public Or BindingFlags.Instance, Nothing, Parameters, Nothing)
                    objForm.ShowDialog()
                    objForm.Dispose()
            End Select
        Catch ex As Exception
            ' Load, type-lookup and constructor failures all end up as a status-bar message
            ' instead of propagating.
            AppInfo(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar version of ShowForm. It always opens a modal dialog, rebuilds the path from DllName
    ''' in the same way, and caches no form.
    ''' </summary>
    Private Sub ShowForm(ByVal location As String, ByVal type As String, ByVal lvToolBarInfo As ToolBarInfo)
        location = cLocalPath & "\" & lvToolBarInfo.DllName
        Dim objForm As Object
        If (String.Empty = location) Or (String.Empty = type) Then Exit Sub
        cUserInfo.ParentForm = Me
        Dim Parameters() As Object = New Object() {cUserInfo}
        Try
            objForm = Activator.CreateInstance(GetAssembly(location).GetType(type), BindingFlags.Public Or BindingFlags.Instance, Nothing, Parameters, Nothing)
            objForm.ShowDialog()
            objForm.Dispose()
        Catch ex As Exception
            AppInfo(ex.Message, ex)
        End Try
    End Sub

    Private Function GetAssembly(ByVal location As String) As Assembly
        If String.Empty = location Then Return Nothing
        Dim lvAssembly As Assembly
        ' Assemblies are cached by full path, so each plug-in file is loaded at most once. A
        ' failed load is not cached, so the next click tries again. Its exception ends up in
        ' the status bar through the caller's handler.
        If Not cIsLoadAssembly.ContainsKey(location) Then
            lvAssembly = Assembly.LoadFrom(location)
            cIsLoadAssembly.Add(location, lvAssembly)
        Else
            lvAssembly = cIsLoadAssembly(location)
        End If
        Return lvAssembly
    End Function
 

  
    '********************************以下是从菜单、工具栏以及导航树中所处所有的事件处理函数**********************************'

    ''' <summary>
    ''' 窗体的一些初始化
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmClientMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Splits the status bar 50/15/35 percent: messages, the current function name, and the
        ' user and login text.
        stbInfo.Panels(0).Width = stbInfo.Width * 0.5
        stbInfo.Panels(1).Width = stbInfo.Width * 0.15
        stbInfo.Panels(2).Width = stbInfo.Width * 0.35

        Dim mfrmForm As frmbackground '定义窗体变量
        Dim strStr As String
        ' For non-ADMIN users, the system-settings menu item is disabled when RightColl contains
        ' "itmSystemSet", compared without regard to case.
        If UCase(cUserInfo.UserCode) <> "ADMIN" Then
            For Each strStr In cUserInfo.RightColl
                If UCase(strStr) = UCase("itmSystemSet") Then
                    e_Bar.Bars.Item(0).Items.Item("itmSystemSet").Enabled = False
                End If
            Next
        End If
        stbInfo.Panels(2).Text = "用户：" & cUserInfo.UserName & " " & cUserInfo.UserRuleName & " 登陆时间：" & cUserInfo.Today(True)
        ' A blank background form fills panForm first, so plug-in forms embedded later are brought
        ' in front of it.
        mfrmForm = New frmbackground '窗体对象
        With mfrmForm
            .TopLevel = False                               '不作为顶级窗体
            .AutoScroll = True                              '自动滚动条
            .FormBorderStyle = windows.Forms.FormBorderStyle.None    '没有边框
            .Parent = panForm                               '指定窗体的上级
            .Dock = DockStyle.Fill
            .BringToFront()
            .Show()
        End With
        labCaption.Text = cUserInfo.unitname ' 机修业事件单位名称
        ' Runs after the window is set up. An incomplete EduInfo configuration opens the first
        ' toolbar entry named for system settings as a modal dialog before the ready message
        ' appears.
        If CheckConfig() = False Then
            Dim lvToolBarInfo As ToolBarInfo
            For Each lvToolBarInfo In cToolBarInfoColl
                If lvToolBarInfo.Name = "系统设置" Then
                    ShowForm(lvToolBarInfo.Location, lvToolBarInfo.Type, lvToolBarInfo)
                    Exit For
                End If
            Next
        End If
        AppInfo("就绪！")
    End Sub
    '-------------------------------------e_bar中所包含的菜单，工具栏所有click事件-----------------------------------------'
    Private Sub e_Bar_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles e_Bar.ItemClick
        Dim mItem As DevComponents.DotNetBar.BaseItem = CType(sender, DevComponents.DotNetBar.BaseItem) '强制转换。
        ' Items without a name and built-in system items are ignored. Any exception from the
        ' handlers below is shown in the status bar.
        If mItem Is Nothing Or mItem.Name = "" Or mItem.SystemItem Then Exit Sub
        Try
            Select Case mItem.Name
                Case "itmExit"
                    '关闭主窗体，释放内存。
                    Me.Close()
                Case "itmSystemSet"
                    Dim lvToolBarInfo As ToolBarInfo
                    ' No Exit For here, so each toolbar entry with this name opens its dialog in
                    ' turn.
                    For Each lvToolBarInfo In cToolBarInfoColl
                        If lvToolBarInfo.Name = "系统设置" Then
                            ShowForm(lvToolBarInfo.Location, lvToolBarInfo.Type, lvToolBarInfo)
                        End If
                    Next
                Case "itmRePassword"
                    Dim lvToolBarInfo As ToolBarInfo
                    For Each lvToolBarInfo In cToolBarInfoColl
                        If lvToolBarInfo.Name = "修改密码" Then
                            ShowForm(lvToolBarInfo.Location, lvToolBarInfo.Type, lvToolBarInfo)
                        End If
                    Next
                Case "itmHelp"
                    System.Diagnostics.Process.Start(cUserInfo.AppPath & "\" & "会考管理用户说明书.doc")
                Case "bitem_About"
                    Dim lvToolBarInfo As ToolBarInfo
                    For Each lvToolBarInfo In cToolBarInfoColl
                        If lvToolBarInfo.Name = "关于" Then
                            ShowForm(lvToolBarInfo.Location, lvToolBarInfo.Type, lvToolBarInfo)
                        End If
                    Next
                Case "bitem_Print"
                    ' Shell starts the external program maximized and returns at once, without
                    ' waiting for it.
                    Shell(cUserInfo.AppPath & "\DiplomaPrint.exe", AppWinStyle.MaximizedFocus)
                Case "bitem_http"
                    Call Shell("explorer.exe ""http://www.update.example/AutoUpdate/Education/index.htm""", AppWinStyle.MaximizedFocus)
                Case "bitem_AlterTable"
                    Dim lvFrmAlterTable As frmAlterTable
                    lvFrmAlterTable = New frmAlterTable(cUserInfo)
                    lvFrmAlterTable.ShowDialog()
                    lvFrmAlterTable.Dispose()
            End Select

        Catch ex As Exception
            AppInfo(ex.Message, ex)
        End Try
    End Sub

    Private Sub e_Bar_ContainerLoadControl(ByVal sender As Object, ByVal e As System.EventArgs) Handles e_Bar.ContainerLoadControl
        innetTree(sender)
    End Sub

    Private Sub frmClientMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        '关闭主窗体时，关闭整个程序资源的共享数据库连接，并将其它窗体设置为非模式窗体，否则仍在内存中运行程序。
        If cUserInfo.CloseParentForm = False Then
            If MsgBox("确定要退出系统吗？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "提示") = MsgBoxResult.No Then
                e.Cancel = True
            Else
                Try
                    ' Errors from closing the database connection and from starting the update
                    ' helper are swallowed, so closing is never blocked once the user has
                    ' confirmed.
                    cUserInfo.DBAccess.CloseDBConnect()
                Catch ex As Exception

                End Try
                Try
                    Shell("AutoUpdateTail.exe", AppWinStyle.Hide)
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    Private Sub picClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picClose.Click
        Try
            ' Count is used as the index of the last form, so the most recently opened form is
            ' removed, closed and disposed.
            Dim mobjForm As Object = cUserInfo.FormsColl.Item(cUserInfo.FormsColl.Count)
            '当frmbackground是最后一个时，即只剩下一个时，删除掉。
            '即frmbackground是以空白形式出现了打开了其它窗体。
            cUserInfo.FormsColl.Remove(cUserInfo.FormsColl.Count)
            mobjForm.Close()
            mobjForm.Dispose()
            mobjForm = Nothing
            ' The caption and status panel switch to the form that is now last. When no forms
            ' remain, this lookup throws and the handler below resets the display.
            labCaption.Text = cUserInfo.FormsColl.Item(cUserInfo.FormsColl.Count).Name
            stbInfo.Panels(1).Text = cUserInfo.FormsColl.Item(cUserInfo.FormsColl.Count).Name
        Catch ex As Exception
            ' The display is reset only when the collection is empty: the close button is hidden
            ' and the caption falls back to the unit name.
            If cUserInfo.FormsColl.Count < 1 Then
                picClose.Visible = False
                labCaption.Text = cUserInfo.UnitName
                stbInfo.Panels(1).Text = ""
            End If
        End Try
    End Sub

End Class

End Namespace
