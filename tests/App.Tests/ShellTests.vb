' What the shell does for its user, and the external programs it starts, on the local
' PostgreSQL (db-setup.sh) under Xvfb. Each test runs in a child process (ShellBase.Remote).

Public Class ShellTests
    Inherits ShellBase

    <Fact>
    Public Sub Start_ShowsUserUnitBlankFormAndBars()
        ' Remote returns True in the test runner once it has run this same method in a child
        ' process and passed on any failure, so the body below runs only in the child.
        If Remote() Then Return
        Start()
        Assert.Equal("甘肃省教育考试院", Main.labCaption.Text)
        Assert.Equal("就绪！", Status(0))
        ' The time part is matched by pattern because it depends on when Start signed in; only the
        ' date comes from Now.
        Assert.Matches("^用户：ADMIN 系统管理员 登陆时间：" & Format(Now, "yyyy-MM-dd") & " \d\d:\d\d:\d\d$", Status(2))
        ' With no module opened yet, the first control in panForm is the blank background form.
        Assert.IsType(Of frmbackground)(Main.panForm.Controls(0))
        Assert.IsType(Of frmNavigation)(Container("Navigation").Control)
        Assert.Same(Main.Explorer, Container("AppTree").Control)
        Assert.True(Find(Main, "itmSystemSet").Enabled)
    End Sub

    <Fact>
    Public Sub Navigation_GroupsEntriesEmbeddedAndDialogForms()
        If Remote() Then Return
        Start()
        ' Container looks the item up by name on the second bar (Bars(1)), and its Control is the
        ' navigation form placed there.
        Dim lvNavigation As frmNavigation = Container("Navigation").Control
        Assert.Equal({"基础信息", "考试管理", "成绩管理", "系统管理"}, lvNavigation.MainexplorerBar.Groups.Select(Function(g) g.Text))
        ' Entries walks the navigation control's tree depth first and collects button names, so
        ' the order is that of the controls, group after group.
        Assert.Equal({"bStudent", "bSchool", "bSeat", "bRoomQuery", "bTemplate", "bScoreSum", "bUserManage", "bPersonInfo"}, Entries())
        Assert.Equal("学校信息", Find(Main, "bSchool").Text)

        Click("bSchool")
        Dim lvForm As Form = U.FormsColl("基础信息—学校信息")
        Assert.Equal("ExamModule.frmPlainModule", lvForm.GetType().FullName)
        Assert.Same(Main.panForm, lvForm.Parent)
        Assert.Equal("基础信息—学校信息", Main.labCaption.Text)
        Assert.Equal("基础信息—学校信息", Status(1))
        Assert.True(Main.picClose.Visible)

        ' OpenType 1: a new dialog on each click; caption and FormsColl stay
        Dim lvDialogs As New List(Of Form)
        ' One OnModal step is queued before each click, because the timer stops after its last
        ' step; the step records the dialog and closes it so that Click can return.
        For i As Integer = 1 To 2
            OnModal(Sub(f)
                        lvDialogs.Add(f)
                        f.Close()
                    End Sub)
            Click("bRoomQuery")
        Next
        ' Two distinct forms show that the second click built a new dialog and did not reuse the
        ' first.
        Assert.Equal(2, lvDialogs.Distinct().Count())
        Assert.All(lvDialogs, Sub(f) Assert.Equal("ExamModule.frmPlainModule", f.GetType().FullName))
        Assert.Equal("基础信息—学校信息", Main.labCaption.Text)
        ' Dialog forms never enter FormsColl, so it still holds only the embedded school form.
        Assert.Equal(1, U.FormsColl.Count)
    End Sub

    <Fact>
    Public Sub Navigation_FailureGoesToStatusBar()
        If Remote() Then Return
        ' Copies writes both XML files to a temporary folder, with the school entry's Type changed
        ' to a name that resolves to no type, and AppPath points the shell at that folder.
        Start(setup:=Sub() U.AppPath = Copies("SysConfig.xml", "<Type>ExamModule.frmPlainModule</Type><Grade>2</Grade><ParentID>1</ParentID>", "<Type>ExamModule.frmMissing</Type><Grade>2</Grade><ParentID>1</ParentID>"))
        Click("bSchool")
        ' The expected status text is the message of an ArgumentNullException for a parameter
        ' named type, shown in panel 0 as it is.
        Assert.Equal(New ArgumentNullException("type").Message, Status(0))
        Assert.Equal(0, U.FormsColl.Count)
    End Sub

    ' The modules ask for their trees: 学生信息 the region tree (conditions), 座次编排 the place tree (selected node),
    ' 成绩合分 the subject tree.
    <Fact>
    Public Sub UnitTree_ModulesGetTheirTreesAndWhatANodeClickSends()
        If Remote() Then Return
        Start()
        Click("bStudent")
        ' With mark left False the click lands on the row text, so the node is selected and not
        ' toggled.
        ClickRow(Main.Explorer, "甘肃省/兰州市")
        ' CObj lets txtInfo be read late-bound; the text names the host method the module
        ' received, then its argument, which begins with its own space.
        Assert.Equal("AcceptCondition:  1=1  AND reg_code='621'", CObj(U.FormsColl("基础信息—学生信息")).txtInfo.Text)

        Click("bSeat")
        ' Clicking the +/- mark expands the spot, so its rooms become visible rows that the next
        ' ClickRow can find.
        ClickRow(Main.Explorer, "兰州第一考点", True)
        ClickRow(Main.Explorer, "兰州第一考点/第002考场")
        Assert.Equal("SetSelectNode: Room=002 Spot=01", CObj(U.FormsColl("考试管理—考试座次编排")).txtInfo.Text)

        Click("bScoreSum")
        ClickRow(Main.Explorer, "天水第一考点/数学")
        Assert.Equal("AcceptCondition:  1=1  AND spot_num='02' AND subject='SX'", CObj(U.FormsColl("成绩管理—成绩合分")).txtInfo.Text)
    End Sub

    <Fact>
    Public Sub Menu_ToolbarItemsOpenTheirFormsAsDialogs()
        If Remote() Then Return
        Start()
        Dim lvOpened As New List(Of String)
        ' Each item gets its own queued step, so every one of them must open a modal window, or
        ' its step would be spent on the next item's window.
        For Each lvItem As String In {"itmSystemSet", "itmRePassword", "bitem_About"}
            OnModal(Sub(f)
                        Dim o As Object = f
                        lvOpened.Add(f.GetType().FullName & " " & o.labInfo.Text)
                        f.Close()
                    End Sub)
            Click(lvItem)
        Next
        Assert.Equal(Enumerable.Repeat("ExamModule.frmPlainModule 示例功能窗体 ADMIN", 3), lvOpened)
        Assert.Equal("就绪！", Status(0))
    End Sub

    <Fact>
    Public Sub UpdateDatabase_AddsEnterDateAndWidensHisStudent()
        If Remote() Then Return
        Start()
        ' Running UndoUpdate first restores the schema as it was before the update, even if an
        ' earlier run left it changed.
        U.DBAccess.QueryData(UndoUpdate)
        Try
            Dim lvStatus As String = ""
            Dim lvUpdate As Func(Of String) =
                Function()
                    ' The first step handles frmAlterTable: btnSure opens a confirmation, which
                    ' the timer hands to the second step, Reply Yes, and the status is read after
                    ' that box closes.
                    OnModal(Sub(f)
                                Dim lvDialog As frmAlterTable = f
                                lvDialog.btnSure.PerformClick()
                                lvStatus = lvDialog.stbInfo.Panels(0).Text
                                f.Close()
                            End Sub, Reply(DialogResult.Yes))
                    Click("bitem_AlterTable")
                    ' PostgreSQL stores unquoted names in lower case, hence the lower-case
                    ' filters; ORDER BY 1, 2 gives the table-then-column order of the expected
                    ' strings.
                    Dim lvColumns As DataTable = U.DBAccess.QueryData("SELECT table_name, column_name, character_maximum_length FROM information_schema.columns " &
                        "WHERE table_name IN ('student', 'hisstudent') AND column_name IN ('enterdate', 'pkid', 'stu_code') ORDER BY 1, 2").Tables(0)
                    Return String.Join("|", lvColumns.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray)))
                End Function
            Assert.Equal("hisstudent enterdate 10|hisstudent pkid 40|hisstudent stu_code 40|student enterdate 10|student stu_code 20", lvUpdate())
            Assert.Equal("数据库更新成功!", lvStatus)
            ' a view on pkID stops its widening: Stu_Code is widened all the same, and the error is shown
            U.DBAccess.QueryData(UndoUpdate & "; CREATE VIEW HisIDs AS SELECT pkID FROM HisStudent")
            Assert.Equal("hisstudent enterdate 10|hisstudent pkid 20|hisstudent stu_code 40|student enterdate 10|student stu_code 20", lvUpdate())
            Assert.StartsWith("错误：", lvStatus)
        Finally
            ' The view is dropped before UndoUpdate because it would block UndoUpdate's own change
            ' to pkID.
            U.DBAccess.QueryData("DROP VIEW IF EXISTS HisIDs; " & UndoUpdate)
        End Try
    End Sub

    ' picClose closes the last embedded form; with none left (or none at all) it falls back to the unit name.
    <Fact>
    Public Sub CloseForm_FallsBackToPreviousFormThenUnitName()
        If Remote() Then Return
        Start()
        Click("bSchool")
        Click("bStudent")
        Dim lvStudent As Form = U.FormsColl("基础信息—学生信息")
        ' Raise calls Control's protected OnClick through reflection, since picClose offers no
        ' PerformClick.
        Raise(Main.picClose, "OnClick", EventArgs.Empty)
        Assert.True(lvStudent.IsDisposed)
        Assert.Equal(1, U.FormsColl.Count)
        Assert.Equal("基础信息—学校信息", Main.labCaption.Text)
        Assert.Equal("基础信息—学校信息", Status(1))
        Assert.True(Main.picClose.Visible)
        ' The second pass runs with FormsColl already empty and must leave the same state as the
        ' first.
        For i As Integer = 1 To 2
            Raise(Main.picClose, "OnClick", EventArgs.Empty)
            Assert.Equal(0, U.FormsColl.Count)
            Assert.Equal("甘肃省教育考试院", Main.labCaption.Text)
            Assert.Equal("", Status(1))
            Assert.False(Main.picClose.Visible)
        Next
    End Sub

    <Fact>
    Public Sub StatusMessages_IconByPrefix()
        If Remote() Then Return
        Start()
        ' The last case has no prefix and still gets icoInfo; Assert.Same checks that ResHas hands
        ' back the very icon object the panel holds.
        For Each lvCase As String() In {({"提示：保存完毕", "icoInfo"}), ({"警告：没有数据", "icoWarn"}), ({"错误：连接失败", "icoError"}), ({"已保存", "icoInfo"})}
            Main.AppInfo(lvCase(0))
            Assert.Equal(lvCase(0), Status(0))
            Assert.Same(U.ResHas(lvCase(1)), Main.stbInfo.Panels(0).Icon)
        Next
    End Sub

    ' Closing asks; No keeps the window. Yes closes the database connection and starts AutoUpdateTail.exe.
    <Fact>
    Public Sub Leave_AsksThenClosesConnectionAndStartsAutoUpdateTail()
        If Remote() Then Return
        Start()
        ' Reply No sets the confirmation box's DialogResult, which closes it, and the main window
        ' stays open.
        OnModal(Reply(DialogResult.No))
        Click("itmExit")
        Assert.True(Main.Visible)
        OnModal(Reply(DialogResult.Yes))
        Click("itmExit")
        Assert.False(Main.Visible)
        ' cConn is a private field of DBAccess, read through reflection; because lvConn is typed
        ' Object, State is read late-bound.
        Dim lvConn As Object = GetType(DBAccess).GetField("cConn", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(U.DBAccess)
        Assert.Equal(ConnectionState.Closed, lvConn.State)
        ' Started waits up to 10 s for a complete log line; the empty argument list leaves two
        ' tabs side by side.
        Assert.Equal({"AutoUpdateTail.exe" & vbTab & vbTab & Environment.CurrentDirectory}, Started())
    End Sub

    <Fact>
    Public Sub OtherInnetTree_PutsANewUnitTreeIntoTheContainer()
        If Remote() Then Return
        Start()
        ' Setting Displayed to False beforehand lets the test show that OtherInnetTree turns it
        ' on.
        Dim lvItem As DevComponents.DotNetBar.BaseItem = New DevComponents.DotNetBar.DockContainerItem With {.Name = "Other", .Displayed = False}
        Main.OtherInnetTree(lvItem)
        Dim lvTree As frmBarTree = CType(lvItem, DevComponents.DotNetBar.DockContainerItem).Control
        Assert.Same(Main.Explorer, lvTree)
        Assert.NotSame(Container("AppTree").Control, lvTree)
        Assert.False(lvTree.TopLevel)
        Assert.True(lvItem.Displayed)
        ' A module now gets its tree there.
        Click("bStudent")
        Assert.Equal("兰州市 天水市", Children(lvTree, "甘肃省"))
    End Sub

    ' 打印 starts <AppPath>\DiplomaPrint.exe (whatever the working folder), 在线更新 explorer.exe on the update page.
    <Fact>
    Public Sub Menu_PrintStartsDiplomaPrintFromAppPath()
        If Remote() Then Return
        Start()
        ' A changed working folder shows the program is found through AppPath; the logged folder
        ' is the child's current folder, which the started program records.
        Environment.CurrentDirectory = IO.Path.GetTempPath()
        Click("bitem_Print")
        Assert.Equal({"DiplomaPrint.exe" & vbTab & vbTab & Environment.CurrentDirectory}, Started())
        Assert.Equal("就绪！", Status(0))
    End Sub

    <Fact>
    Public Sub Menu_WebStartsExplorerOnTheUpdatePage()
        If Remote() Then Return
        Start()
        Click("bitem_http")
        ' The update page address is the only argument passed to explorer.exe.
        Assert.Equal({"explorer.exe" & vbTab & "http://www.update.example/AutoUpdate/Education/index.htm" & vbTab & Environment.CurrentDirectory}, Started())
        Assert.Equal("就绪！", Status(0))
    End Sub
End Class
