' The shell's rules: navigation filtering, embedded forms, the unit tree's conditions, CheckConfig and
' the status messages. Each test runs in a child process (ShellBase.Remote).

Public Class RuleTests
    Inherits ShellBase

    ' 'teacher' is denied itmSystemSet, bUserManage and bStudent (users.denied).
    <Fact>
    Public Sub Rights_HideDeniedEntriesAndDisableSystemSettings()
        If Remote() Then Return
        Start("teacher")
        Assert.Equal({"bSchool", "bSeat", "bRoomQuery", "bTemplate", "bScoreSum", "bPersonInfo"}, Entries())
        Assert.False(Find(Main, "itmSystemSet").Enabled)
        Assert.True(Find(Main, "itmRePassword").Enabled)
        Assert.StartsWith("用户：王老师 考务人员 ", Status(2))
    End Sub

    <Fact>
    Public Sub Rights_AdminKeepsUserEntriesAndSystemSettings()
        If Remote() Then Return
        Start(setup:=Sub()
                         For Each lvMenu As String In {"bUserManage", "bPersonInfo", "bSchool", "itmSystemSet"}
                             U.RightColl.Add(lvMenu)
                         Next
                     End Sub)
        Assert.Equal({"bStudent", "bSeat", "bRoomQuery", "bTemplate", "bScoreSum", "bUserManage", "bPersonInfo"}, Entries())
        Assert.True(Find(Main, "itmSystemSet").Enabled)
    End Sub

    ' PKID 26 (bAudit) only for a makeup project, 27 (bTemplate) only otherwise.
    <Fact>
    Public Sub Makeup_ChoosesEntry26Or27()
        If Remote() Then Return
        Start()
        Assert.Equal({"bAudit", "bTemplate"}.Intersect(Entries()), {"bTemplate"})
        Start(setup:=Sub() U.IsMakeup = True)
        Assert.Equal({"bAudit", "bTemplate"}.Intersect(Entries()), {"bAudit"})
    End Sub

    ' An embedded form is made once; a second click brings it back and moves it to the end of FormsColl.
    <Fact>
    Public Sub EmbeddedForms_ReusedAndMovedToTheEndOfFormsColl()
        If Remote() Then Return
        Start()
        Click("bSchool")
        Dim lvSchool As Form = U.FormsColl("基础信息—学校信息")
        Click("bStudent")
        Click("bSchool")
        Assert.Equal({"基础信息—学生信息", "基础信息—学校信息"}, U.FormsColl.Cast(Of Form)().Select(Function(f) f.Name))
        Assert.Same(lvSchool, U.FormsColl(2))
        Assert.Equal(3, Main.panForm.Controls.OfType(Of Form)().Count())
        Assert.Same(lvSchool, Main.panForm.Controls(0))
        Assert.Equal("基础信息—学校信息", Main.labCaption.Text)
    End Sub

    <Fact>
    Public Sub AppTree_EnabledOnlyForFormsWithCreateTree()
        If Remote() Then Return
        Start()
        Dim lvButton As Control = Find(Main, "AppTree")
        For Each lvCase As String() In {({"bStudent", "True"}), ({"bSchool", "False"}), ({"bStudent", "True"})}
            Click(lvCase(0))
            Assert.Equal(CBool(lvCase(1)), Container("AppTree").Enabled)
            Assert.Equal(CBool(lvCase(1)), lvButton.Enabled)
        Next
    End Sub

    ' Region tree: province, city, school; a click on the root goes to the province.
    <Fact>
    Public Sub RegionTree_ConditionsByLevel()
        If Remote() Then Return
        Dim t As frmBarTree = NewTree("地区学校树", True)
        Assert.Equal("兰州市 天水市", Children(t, "甘肃省"))
        Assert.Equal("兰州第一中学 兰州第二中学", Children(t, "兰州市"))
        ClickRow(t, "甘肃省")
        Assert.Equal("Condition: 1=1  AND reg_code LIKE '62%'", Last())
        ClickRow(t, "兰州市", True)
        Assert.Equal("Condition: 1=1  AND reg_code='621'", Last())
        ClickRow(t, "兰州市/兰州第二中学")
        Assert.Equal("Condition: 1=1  AND reg_code='621' AND sch_code='621002'", Last())
        ClickRow(t, "会考管理系统")
        Assert.Equal("Condition: 1=1  AND reg_code LIKE '62%'", Last())
        Assert.DoesNotContain(Host.Received, Function(r) Not r.StartsWith("Condition:"))
    End Sub

    ' Place tree: spot, room; rooms filtered by exam type; in source mode only the selected node is sent.
    <Fact>
    Public Sub PlaceTree_ConditionsByLevelAndSelectedNode()
        If Remote() Then Return
        Dim t As frmBarTree = NewTree("考场考点学校树", True)
        Assert.Equal("第001考场 第002考场 第003考场", Children(t, "兰州第一考点"))
        ClickRow(t, "兰州第一考点", True)
        Assert.Equal("Condition: 1=1  AND spot_num='01'", Last())
        ClickRow(t, "兰州第一考点/第002考场")
        Assert.Equal("Condition: 1=1  AND spot_num='01' AND room_num='002'", Last())

        t.CreateTree("考场考点学校树", True, Host, False, "补考")
        Assert.Equal("第003考场", Children(t, "兰州第一考点"))

        t.CreateTree("考场考点学校树", True, Host, True)
        Host.Received.Clear()
        ClickRow(t, "天水第一考点", True)
        ClickRow(t, "天水第一考点/第001考场")
        Assert.Equal({"Node:Room= Spot=02", "Node:Room=001 Spot=02"}, Host.Received)
    End Sub

    ' Subject tree: spot, subject, room; every subject under every spot.
    <Fact>
    Public Sub SubjectTree_ConditionsByLevel()
        If Remote() Then Return
        Dim t As frmBarTree = NewTree("科目考场考点学校树", False)
        Assert.Equal("数学 语文", Children(t, "天水第一考点"))
        ClickRow(t, "天水第一考点")
        Assert.Equal("Condition: 1=1  AND spot_num='02'", Last())
        ClickRow(t, "兰州第一考点/数学", True)
        Assert.Equal("Condition: 1=1  AND spot_num='01' AND subject='SX'", Last())
        ClickRow(t, "兰州第一考点/数学/第003考场")
        Assert.Equal("Condition: 1=1  AND spot_num='01' AND room_num='003' AND subject='SX'", Last())
    End Sub

    Const Grade As String = "COALESCE(NULLIF(Student.EnterDate,''),'200'+LEFT(Student.stu_code,1))"

    ' A grade adds the grade term (not while the grade box is hidden), which after 更新数据库 selects that grade's students;
    ' the place tree in source mode is rebuilt for the grade and gets the grade itself.
    <Fact>
    Public Sub GradeBox_AddsGradeTermOrRebuildsPlaceTreeAndSendsGrade()
        If Remote() Then Return
        Dim t As frmBarTree = NewTree("地区学校树", True)
        Assert.Equal({"<全部>", "2004级", "2005级", "2006级"}, t.cboGrade.Items.Cast(Of DataRowView)().Select(Function(r) r("m")))
        t.cboGrade.SelectedIndex = 1
        Assert.Equal("Condition: 1=1  AND " & Grade & "='2004'", Last())
        ClickRow(t, "兰州市", True)
        ClickRow(t, "兰州市/兰州第二中学")
        t.cboGrade.SelectedIndex = 2
        Assert.Equal("Condition: 1=1  AND reg_code='621' AND sch_code='621002' AND " & Grade & "='2005'", Last())
        U.DBAccess.QueryData(UndoUpdate)
        Try
            OnModal(Reply(DialogResult.Yes))
            Using lvAlter As New frmAlterTable(U)
                lvAlter.Show()
                lvAlter.btnSure.PerformClick()
            End Using
            Dim lvStudents As DataTable = U.DBAccess.QueryData("SELECT stu_name FROM Student WHERE " & Last().Substring("Condition:".Length)).Tables(0)
            Assert.Equal({"李四"}, lvStudents.Rows.Cast(Of DataRow)().Select(Function(r) r(0)))
        Finally
            U.DBAccess.QueryData(UndoUpdate)
        End Try

        t.CreateTree("地区学校树", False, Host)
        ClickRow(t, "兰州市")
        t.cboGrade.SelectedIndex = 1
        Assert.Equal("Condition: 1=1  AND reg_code='621'", Last())

        t.CreateTree("考场考点学校树", True, Host, True)
        t.cboGrade.SelectedIndex = 1
        Assert.Equal("Grade:2004", Last())
        Assert.Equal("第003考场", Children(t, "兰州第一考点"))
        Assert.Equal("第001考场", Children(t, "天水第一考点"))

        ' the place tree rebuilt for a grade no longer holds the clicked room
        t.CreateTree("考场考点学校树", True, Host)
        ClickRow(t, "兰州第一考点", True)
        ClickRow(t, "兰州第一考点/第003考场")
        t.cboGrade.SelectedIndex = 2
        Assert.Equal("Condition: 1=1  AND " & Grade & "='2005'", Last())
    End Sub

    ' An empty EduInfo field in Config.xml opens 系统设置 (a dialog) while the window loads, before "就绪！".
    <Fact>
    Public Sub CheckConfig_EmptyFieldOpensSystemSettingsFirst()
        If Remote() Then Return
        Dim lvOpened As String = Nothing
        OnModal(Sub(f)
                    lvOpened = f.GetType().FullName & " " & Status(0)
                    f.Close()
                End Sub)
        Start(setup:=Sub() U.AppPath = Copies("Config.xml", "<ExamID>2026</ExamID>", "<ExamID></ExamID>"))
        Assert.Equal("ExamModule.frmPlainModule ", lvOpened)
        Assert.Equal("就绪！", Status(0))
    End Sub

    ' The date hint replaces a message that names 输入日期 after its first character.
    <Fact>
    Public Sub AppInfo_DateHint()
        If Remote() Then Return
        Start()
        Main.AppInfo("错误：请输入日期")
        Assert.Equal("必须输入日期格式 YYYY/MM/DD 例如 1998/07/08 !!  ", Status(0))
        Assert.Same(U.ResHas("icoError"), Main.stbInfo.Panels(0).Icon)
        Main.AppInfo("输入日期有误")
        Assert.Equal("输入日期有误", Status(0))
    End Sub
End Class
