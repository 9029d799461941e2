' Shows a tree of regions, exam places or subjects in a FlexGrid and turns the clicked node plus
' the chosen grade into a SQL condition for a host form. The constructor binds the grade list and
' draws a bare root. The host then calls CreateTree, which rebinds the list, resets the root and
' builds one of three trees while blNowCreateTree blocks clicks. Each visible label sits in grid
' column 0 and its code sits in hidden column 1. Tree_Click stores the clicked node in NowNode,
' and CreateSendCondition then reads the codes of that node and its ancestors and calls back into
' the host. A grade change rebuilds the place tree when needed and sends again.
Imports C1.Win.C1FlexGrid
Imports TorriZa.BasicClass2

Namespace TorriZa.PlugIn
Public Class frmBarTree
    Inherits System.Windows.Forms.Form

    Private Const DD = "DD_"
    ''' <summary>
    ''' Node whose codes CreateSendCondition reads. CreateItemRoot and CreatePlaceTree set it to the
    ''' root, and Tree_Click sets it to the clicked row.
    ''' </summary>
    Private NowNode As Node
    ''' <summary>
    ''' Declared without a type, so SetSelectNode, AcceptCondition and SetSelectCbo are bound late
    ''' and must exist on whatever form CreateTree receives.
    ''' </summary>
    Private TreeParentForm
    ''' <summary>
    ''' True only while DoFormLoad binds the grade list, so cboGrade_SelectedIndexChanged does
    ''' nothing during construction.
    ''' </summary>
    Private blFirstLoad As Boolean = True
    ''' <summary>
    ''' Untyped and bound late. It supplies the lookup DataSet, database access, unit code, exam id,
    ''' makeup flag and the grade expression.
    ''' </summary>
    Private gUserInfo

    ''' <summary>
    ''' The values actually compared are the three tree names matched in CreateTree. Any other value
    ''' builds only the root, and CreateSendCondition then sends nothing to the host.
    ''' </summary>
    Private cTreeType As String            '1,地区-学校 2,考场考点-学校
    Private cSendSource As Boolean         '是否传递源
    ''' <summary>
    ''' Read only by CreatePlaceTree and only when not in makeup mode. "全部" or an unknown value adds
    ''' no record_type filter.
    ''' </summary>
    Private cExamType As String            '正考/补考
    ''' <summary>
    ''' The value "高三和往届的年级代码" makes CreateSendCondition also pass the node codes to the host, in
    ''' addition to the condition.
    ''' </summary>
    Private cCboSource As String           '年级代码/<全部>

    Private blNowCreateTree As Boolean = True   '是否正在建树

#Region " Windows 窗体设计器生成的代码 "

    ''' <summary>
    ''' gUserInfo must be stored before DoFormLoad runs, because BindComBox reads its UserDataSet.
    ''' </summary>
    Public Sub New(ByVal lvUserInfo As Object)
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
        gUserInfo = lvUserInfo
        DoFormLoad()
    End Sub

#End Region

#Region "窗体事件"
    ''' <summary>
    ''' Entry point for the host. The grade list is bound first so that cboGrade.SelectedValue is
    ''' ready for the place tree. The root is then reset, so a second call replaces the earlier
    ''' tree.
    ''' </summary>
    Public Sub CreateTree(ByVal sTreeType As String, ByVal blGrade As Boolean, ByVal TreeForm As Form, Optional ByVal SendSource As Boolean = False, Optional ByVal sExamType As String = "", Optional ByVal CboSource As String = "年级代码")
        cCboSource = CboSource
        ' This runs before TreeParentForm and cTreeType are updated. If binding raises
        ' SelectedIndexChanged, the handler still sees the earlier settings. On the first call
        ' TreeParentForm is still Nothing, so CreateSendCondition returns at once.
        BindComBox(CboSource)

        TreeParentForm = TreeForm
        Panel1.Visible = blGrade
        cTreeType = sTreeType
        cSendSource = SendSource
        cExamType = sExamType
        blNowCreateTree = True
        CreateItemRoot()
        Select Case sTreeType
            Case "地区学校树"
                CreateRegionTree()
            Case "考场考点学校树"
                ' Normal exams filter rooms by the selected grade. The "<全部>" row has d = "", so
                ' no grade filter is applied. In makeup mode no grade is passed, and
                ' CreatePlaceTree also skips the exam-type filter.
                If gUserInfo.IsMakeup = False Then
                    CreatePlaceTree(CStr(cboGrade.SelectedValue))
                Else
                    CreatePlaceTree()
                End If
            Case "科目考场考点学校树"
                ' This tree ignores both grade and exam type.
                Me.CreatePlaceSubjectTree()
            Case Else
        End Select
        blNowCreateTree = False

    End Sub

    ''' <summary>
    ''' The table must have columns d (code) and m (label). The grade source gets an extra first row
    ''' with an empty code, meaning all grades. Selecting index 0 picks that row.
    ''' </summary>
    Public Sub BindComBox(ByVal DataSource As String)
        Dim dtComboBind As DataTable
        Dim dr As DataRow

        ' The insert goes into a copy, so the shared table in UserDataSet keeps its rows. Repeated
        ' calls therefore never stack several "<全部>" rows.
        dtComboBind = gUserInfo.UserDataSet.Tables(DataSource).Copy()

        With cboGrade
            .DropDownStyle = ComboBoxStyle.DropDownList
            If Trim(DataSource) = "年级代码" Then
                dr = dtComboBind.NewRow
                dr("d") = ""
                dr("m") = "<全部>"
                dtComboBind.Rows.InsertAt(dr, 0)
            End If
            .DataSource = dtComboBind
            .DisplayMember = "m"
            .ValueMember = "d"
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Draws the root before any CreateTree call, so the form shows a one-node tree straight after
    ''' construction.
    ''' </summary>
    Private Sub DoFormLoad()
        Try
            blFirstLoad = True
            '绑定年级(初始化)
            Me.BindComBox("年级代码")
            CreateItemRoot()
            blFirstLoad = False

        Catch Excep As Exception
            Throw New Exception(Excep.Message)
        End Try
    End Sub

#End Region

#Region " 声明及函数"
    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal. For example,
    ''' O'Neil becomes O''Neil. Nothing and DBNull become an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return Replace(CStr(value), "'", "''")
    End Function

    ''' <summary>
    ''' Builds a condition that starts at " 1=1 " so every filter can be appended as " AND ...". It
    ''' returns that condition and also pushes it, the codes, or both to the host. It returns
    ''' Nothing when no host form is set.
    ''' </summary>
    Private Function CreateSendCondition() As String
        If TreeParentForm Is Nothing Then Exit Function
        Dim Condition As String = " 1=1 "
        Dim hsh As New Hashtable
        Select Case cTreeType
            Case "地区学校树"
                Dim stmpReg As String = ""
                Dim stmpCit As String = ""
                Dim stmpSch As String = ""
                Dim nParent As Node
                Dim nParentParent As Node

                ' In the region tree, level 1 is the province row, level 2 a city and level 3 a
                ' school. The province code is cut to two characters to serve as a prefix. For
                ' example, a province code of 320 gives reg_code LIKE '32%'.
                Select Case NowNode.Level
                    Case 3               'School
                        stmpSch = Trim(Tree.GetData(NowNode.Row.Index, 1))
                        nParent = NowNode.GetNode(NodeTypeEnum.Parent)
                        stmpCit = Trim(Tree.GetData(nParent.Row.Index, 1))
                        nParentParent = nParent.GetNode(NodeTypeEnum.Parent)
                        stmpReg = Strings.Left(Trim(Tree.GetData(nParentParent.Row.Index, 1)), 2)
                    Case 2               'City
                        stmpCit = Trim(Tree.GetData(NowNode.Row.Index, 1))
                        nParent = NowNode.GetNode(NodeTypeEnum.Parent)
                        stmpReg = Trim(Tree.GetData(nParent.Row.Index, 1))
                    Case 1               'Region
                        stmpReg = Strings.Left(Trim(Tree.GetData(NowNode.Row.Index, 1)), 2)
                    Case 0               'root

                End Select
                ' All three keys are always added, with empty strings for levels above the clicked
                ' node. The host therefore sees a fixed set of keys.
                hsh.Add("Region", stmpReg)
                hsh.Add("City", stmpCit)
                hsh.Add("School", stmpSch)
                ' A city code takes precedence over the region prefix. For a school, the result is
                ' reg_code='<city>' AND sch_code='<school>', and the province code is read but not
                ' used in the condition.
                If stmpCit <> "" Then
                    Condition += " AND reg_code='" & SqlText(stmpCit) & "'"
                Else
                    If stmpReg <> "" Then
                        Condition += " AND reg_code LIKE '" & SqlText(stmpReg) & "%'"
                    End If
                End If

                If stmpSch <> "" Then
                    Condition += " AND sch_code='" & SqlText(stmpSch) & "'"
                End If

            Case "考场考点学校树"
                Dim stmpRoom As String = ""
                Dim stmpSpot As String = ""
                Dim nParent As Node

                ' In the place tree, level 1 is an exam spot and level 2 a room under it. A root
                ' click gives no spot or room filter.
                Select Case NowNode.Level
                    Case 2               'Room
                        stmpRoom = Trim(Tree.GetData(NowNode.Row.Index, 1))
                        nParent = NowNode.GetNode(NodeTypeEnum.Parent)
                        stmpSpot = Trim(Tree.GetData(nParent.Row.Index, 1))
                    Case 1               'Spot
                        stmpSpot = Trim(Tree.GetData(NowNode.Row.Index, 1))
                    Case 0           'root

                End Select
                hsh.Add("Spot", stmpSpot)
                hsh.Add("Room", stmpRoom)
                If stmpSpot <> "" Then
                    Condition += " AND spot_num='" & SqlText(stmpSpot) & "'"

                End If
                If stmpRoom <> "" Then
                    Condition += " AND room_num='" & SqlText(stmpRoom) & "'"
                End If
            Case "科目考场考点学校树"
                Dim stmpRoom As String = ""
                Dim stmpSpot As String = ""
                Dim stmpSubject As String = ""
                Dim nParent As Node
                Dim nParentParent As Node

                ' In the subject tree the order is spot (1), subject (2), room (3), so a room's
                ' grandparent is its spot.
                Select Case NowNode.Level
                    Case 3               'Room
                        stmpRoom = Trim(Tree.GetData(NowNode.Row.Index, 1))
                        nParent = NowNode.GetNode(NodeTypeEnum.Parent)
                        stmpSubject = Trim(Tree.GetData(nParent.Row.Index, 1))
                        nParentParent = nParent.GetNode(NodeTypeEnum.Parent)
                        stmpSpot = Trim(Tree.GetData(nParentParent.Row.Index, 1))
                    Case 2               'Subject
                        stmpSubject = Trim(Tree.GetData(NowNode.Row.Index, 1))
                        nParent = NowNode.GetNode(NodeTypeEnum.Parent)
                        stmpSpot = Trim(Tree.GetData(nParent.Row.Index, 1))
                    Case 1               'Spot
                        stmpSpot = Trim(Tree.GetData(NowNode.Row.Index, 1))
                    Case 0           'root

                End Select
                hsh.Add("Spot", stmpSpot)
                hsh.Add("Room", stmpRoom)
                hsh.Add("Subject", stmpSubject)
                If stmpSpot <> "" Then
                    Condition += " AND spot_num='" & SqlText(stmpSpot) & "'"
                End If
                If stmpRoom <> "" Then
                    Condition += " AND room_num='" & SqlText(stmpRoom) & "'"
                End If
                If stmpSubject <> "" Then
                    Condition += " AND subject='" & SqlText(stmpSubject) & "'"
                End If
        End Select
        ' The grade filter is added only when the list is visible and a grade other than "<全部>" is
        ' chosen. The left side is the expression GetGrade builds from the student code and entry
        ' date. For example, grade 2 appends AND <expr>='2'.
        If cboGrade.Visible Then
            If cboGrade.SelectedValue <> "" Then
                Condition = Condition & " AND " & gUserInfo.GetGrade("Student.stu_code", "Student.EnterDate") & "='" & SqlText(cboGrade.SelectedValue) & "'"
            End If
        End If

        ' The check holds for each of the three tree names. In source mode the host gets only the
        ' code table. Otherwise it gets the condition, preceded by the code table for the "高三..."
        ' grade source.
        If cTreeType = "地区学校树" Or cTreeType = "考场考点学校树" Or cTreeType = "科目考场考点学校树" Then
            If cSendSource Then
                TreeParentForm.SetSelectNode(hsh)
            Else
                If cCboSource = "高三和往届的年级代码" Then
                    TreeParentForm.SetSelectNode(hsh)
                End If
                TreeParentForm.AcceptCondition(Condition)
            End If
        End If
        Return Condition

    End Function
#End Region

#Region "窗体事件"

    Private Sub frmBarTree_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' A change fired during construction is ignored. After that, every selection change either
    ''' rebuilds and sends, or only sends.
    ''' </summary>
    Private Sub cboGrade_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGrade.SelectedIndexChanged
        Try
            If blFirstLoad = True Then
                Exit Sub
            End If
            ' Rebuilding resets NowNode to the root. The condition sent below for the place tree
            ' therefore covers all spots for the new grade.
            If cTreeType = "考场考点学校树" Then
                If gUserInfo.IsMakeup = False Then
                    CreatePlaceTree(CStr(cboGrade.SelectedValue))
                End If
            End If
            ' In source mode the raw grade code goes to the host, and only for the region and
            ' place trees. Otherwise a new condition is built from the last clicked node, or from the
            ' root before the first click.
            If cSendSource Then
                If cTreeType = "地区学校树" Or cTreeType = "考场考点学校树" Then
                    TreeParentForm.SetSelectCbo(cboGrade.SelectedValue)
                End If
            Else
                CreateSendCondition()
            End If
        Catch exp As Exception
        End Try
    End Sub
#End Region

#Region "树形"
    ''' <summary>
    ''' Rows.Count = 2 discards any earlier tree. Row 0 is hidden. Row 1 is the level-0 root, and
    ''' its code cell is empty, so a root selection adds no code filter.
    ''' </summary>
    Private Sub CreateItemRoot()
        '会考管理系统树
        With Tree
            .Rows.Count = 2
            .Cols.Count = 2
            .Cols.Fixed = 0
            .Row = 0
            .ExtendLastCol = True
            .Tree.Column = 0
            .Tree.Style = TreeStyleFlags.Simple
            .AllowMerging = AllowMergingEnum.Nodes
            .AllowResizing = AllowResizingEnum.Columns
            .SelectionMode = SelectionModeEnum.Row
            .SetData(0, 0, "")
            .SetData(0, 1, "")
            .SetData(1, 0, "会考管理系统")
            .SetData(1, 1, "")
            .Cols(1).Visible = False
            .Rows(0).Visible = False
            .Rows(1).IsNode = True
            .Rows(1).Node.Level = 0
            NowNode = .Rows(1).Node
        End With
    End Sub

    ''' <summary>
    ''' Builds province, city and school levels with one query per province and one per city. Nodes
    ''' are added depth first, each as the last child of the newest ancestor. Each new node is
    ''' therefore the last grid row, which is why iRowParent, incremented per node, is the row whose
    ''' hidden column gets the code.
    ''' </summary>
    Private Sub CreateRegionTree()
        Dim drRegion As DataRow
        Dim dsRegion As DataSet
        Dim nParent, nChild, nLeaf As Node
        Dim iRowRoot As Integer
        Dim iRowParent As Integer
        Dim iRowChild As Integer
        Dim iRowLeaf As Integer
        Dim strQ As String
        Try
            ' The province row is the c_region entry whose code is the unit code followed by 0.
            strQ = "SELECT dm,ms FROM c_region WHERE dm='" & SqlText(gUserInfo.UnitCode) & "0'"
            dsRegion = gUserInfo.DBAccess.QueryData(strQ)
            iRowParent = 1
            iRowRoot = 1
            For Each drRegion In dsRegion.Tables(0).Rows
                '省级
                nParent = Tree.Rows(iRowRoot).Node
                nParent.AddNode(NodeTypeEnum.LastChild, Common.CommonFunction.CheckNull(drRegion("ms"), "字符"))
                nParent.Expanded = True
                iRowParent += 1
                Tree.SetData(iRowParent, 1, Common.CommonFunction.CheckNull(drRegion("dm"), "字符"))
                '市级
                strQ = "SELECT dm,ms FROM c_region WHERE dm Like '" & SqlText(Strings.Left(gUserInfo.UnitCode, 2)) & "%' AND MID(dm,3,1)<>'0'"
                Dim dsChild As DataSet
                dsChild = gUserInfo.DBAccess.QueryData(strQ)
                iRowChild = iRowParent
                For Each drChild As DataRow In dsChild.Tables(0).Rows
                    nChild = Tree.Rows(iRowChild).Node
                    nChild.AddNode(NodeTypeEnum.LastChild, Common.CommonFunction.CheckNull(drChild("ms"), "字符"))
                    nChild.Expanded = True
                    iRowParent += 1
                    Tree.SetData(iRowParent, 1, Common.CommonFunction.CheckNull(drChild("dm"), "字符"))

                    '县级
                    strQ = "SELECT sch_Code AS dm,sch_name AS ms FROM school WHERE sch_Code LIKE '" & SqlText(Common.CommonFunction.CheckNull(drChild("dm"), True, True)) & "%'"
                    Dim dsLeaf As DataSet
                    dsLeaf = gUserInfo.DBAccess.QueryData(strQ)
                    iRowLeaf = iRowParent
                    For Each drLeaf As DataRow In dsLeaf.Tables(0).Rows
                        nLeaf = Tree.Rows(iRowLeaf).Node
                        nLeaf.AddNode(NodeTypeEnum.LastChild, Common.CommonFunction.CheckNull(drLeaf("ms"), "字符"))
                        nLeaf.Expanded = True
                        iRowParent += 1
                        Tree.SetData(iRowParent, 1, Common.CommonFunction.CheckNull(drLeaf("dm"), "字符"))
                    Next
                Next
            Next

            ' Collapsing the level-2 city nodes leaves provinces and cities visible and hides
            ' schools. Row 2, the first province, is selected when the tree has more than the
            ' root.
            With Tree
                If .Rows.Count > 1 Then
                    .Row = 1
                    For iRowParent = 1 To .Rows.Count - 1
                        Dim Nd As Node = .Rows(iRowParent).Node
                        If Nd.Level = 2 Then
                            Nd.Expanded = False
                        End If
                    Next
                End If
                If .Rows.Count > 2 Then
                    Tree.Row = 2
                End If
            End With
        Catch Excep As Exception
            Throw New Exception(Excep.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds exam spots and their rooms. sGrade limits rooms to subjects of that grade in the
    ''' current exam. Spots come from every spot linked to schools, so a spot with no matching room
    ''' still appears with no children.
    ''' </summary>
    Private Sub CreatePlaceTree(Optional ByVal sGrade As String = "")
        Dim drSpot, drRoom As DataRow
        Dim dsSpot, dsRoom As DataSet
        Dim nParent, nChild As Node
        Dim iRowParent As Integer
        Dim iRowRoot As Integer
        Dim iRowChild As Integer
        Dim strQ As String
        Dim strCondition As String = " 1=1 "
        Dim iRow As Integer

        ' An empty sGrade, whether from makeup mode or the "<全部>" row, leaves the subject filter
        ' off.
        If sGrade <> "" Then
            strCondition += " AND subject IN (SELECT subject FROM ExamSub WHERE hk_id='" & SqlText(gUserInfo.ExamID) & "'" & " AND grade='" & SqlText(sGrade) & "')"
        End If
        If gUserInfo.IsMakeup = False Then
            '正考/补考
            Select Case cExamType
                Case "全部"
                Case "正考"
                    strCondition += " AND record_type<>'1'"
                Case "补考"
                    strCondition += " AND record_type='1'"
            End Select
        End If

        With Tree
            ' The grid is cut back to the hidden row and the root. A rebuild after a grade change
            ' then drops the earlier spots and rooms, and the root stands for the clicked node.
            .Rows.Count = 2
            NowNode = .Rows(1).Node
            .ExtendLastCol = True
            .AllowResizing = AllowResizingEnum.Columns
            .SelectionMode = SelectionModeEnum.Row

        End With

        Try
            '考点
            strQ = "SELECT DISTINCT dm AS dm,ms AS ms FROM ExamPlaeSch,C_ExamPlace WHERE ExamPlaeSch.exam_spot=C_ExamPlace.dm"
            dsSpot = gUserInfo.DBAccess.QueryData(strQ)

            iRowParent = 1
            iRowRoot = iRowParent
            For Each drSpot In dsSpot.Tables(0).Rows
                '考点
                nParent = Tree.Rows(iRowRoot).Node
                nParent.AddNode(NodeTypeEnum.LastChild, Common.CommonFunction.CheckNull(drSpot("ms"), True, True))
                nParent.Expanded = True
                iRowParent += 1
                Tree.SetData(iRowParent, 1, Common.CommonFunction.CheckNull(drSpot("dm"), True, True))

                '考场
                strQ = "SELECT DISTINCT room_num AS dm,'第'+room_num+'考场' AS ms FROM StuOrderSub WHERE spot_num='" & SqlText(Common.CommonFunction.CheckNull(drSpot("dm"), True, True)) & "' AND room_num<>'' AND " & strCondition
                dsRoom = gUserInfo.DBAccess.QueryData(strQ)
                ' Rooms become the last children of the spot just added, so they land at the end
                ' of the grid and iRowParent stays equal to the new row.
                iRowChild = iRowParent
                For Each drRoom In dsRoom.Tables(0).Rows
                    nChild = Tree.Rows(iRowChild).Node
                    nChild.AddNode(NodeTypeEnum.LastChild, Common.CommonFunction.CheckNull(drRoom("ms"), True, True))
                    nChild.Expanded = True
                    iRowParent += 1
                    Tree.SetData(iRowParent, 1, Common.CommonFunction.CheckNull(drRoom("dm"), True, True))
                Next
            Next
            ' Collapsing the level-1 spots shows only spot names until one is expanded. Row 2, the
            ' first spot, is selected when present.
            With Tree
                If .Rows.Count > 1 Then
                    .Row = 1
                    Dim Nd As Node
                    For iRow = 1 To .Rows.Count - 1
                        Nd = .Rows(iRow).Node
                        If Nd.Level = 1 Then
                            Nd.Expanded = False
                        End If
                    Next
                End If
                If .Rows.Count > 2 Then
                    Tree.Row = 2
                End If
            End With
        Catch Excep As Exception
            Throw New Exception(Excep.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a spot, subject and room tree. The subject list is queried once and repeated under
    ''' every spot, so it costs two queries plus one room query per spot and subject pair. It does
    ''' not reset NowNode, because CreateTree has already done so through CreateItemRoot.
    ''' </summary>
    Private Sub CreatePlaceSubjectTree()
        Dim drSpot, drRoom, drSubject As DataRow
        Dim dsSpot, dsRoom, dsSubject As DataSet
        Dim nParent, nChild As Node
        Dim iRowParent As Integer
        Dim iRowRoot As Integer
        Dim iRowChild As Integer
        Dim iRowLeaf As Integer
        Dim strQ As String
        Dim iRow As Integer

        ' Stays at " 1=1 ", so rooms here are not filtered by grade or exam type.
        Dim Condition As String = " 1=1 "

        With Tree
            .Rows.Count = 2
            .ExtendLastCol = True
            .AllowResizing = AllowResizingEnum.Columns
            .SelectionMode = SelectionModeEnum.Row

        End With

        Try
            '科目
            strQ = "SELECT DISTINCT subject AS dm,des_subject AS ms FROM StuOrderSub"
            dsSubject = gUserInfo.DBAccess.QueryData(strQ)
            '考点
            strQ = "SELECT DISTINCT dm AS dm,ms AS ms FROM ExamPlaeSch,C_ExamPlace WHERE ExamPlaeSch.exam_spot=C_ExamPlace.dm"
            dsSpot = gUserInfo.DBAccess.QueryData(strQ)

            iRowParent = 1
            iRowRoot = iRowParent
            For Each drSpot In dsSpot.Tables(0).Rows
                '考点
                nParent = Tree.Rows(iRowRoot).Node
                nParent.AddNode(NodeTypeEnum.LastChild, Common.CommonFunction.CheckNull(drSpot("ms"), True, True))
                nParent.Expanded = True
                iRowParent += 1
                Tree.SetData(iRowParent, 1, Common.CommonFunction.CheckNull(drSpot("dm"), True, True))

                iRowChild = iRowParent
                For Each drSubject In dsSubject.Tables(0).Rows
                    nChild = Tree.Rows(iRowChild).Node
                    nChild.AddNode(NodeTypeEnum.LastChild, Common.CommonFunction.CheckNull(drSubject("ms"), True, True))
                    nChild.Expanded = True
                    iRowParent += 1
                    Tree.SetData(iRowParent, 1, Common.CommonFunction.CheckNull(drSubject("dm"), True, True))

                    '考场
                    strQ = "SELECT DISTINCT room_num AS dm,'第'+room_num+'考场' AS ms FROM StuOrderSub WHERE spot_num='" & SqlText(Common.CommonFunction.CheckNull(drSpot("dm"), True, True)) & "'" & " AND room_num<>''" & " AND subject='" & SqlText(Common.CommonFunction.CheckNull(drSubject("dm"), True, True)) & "'" & " AND " & Condition

                    dsRoom = gUserInfo.DBAccess.QueryData(strQ)
                    iRowLeaf = iRowParent
                    For Each drRoom In dsRoom.Tables(0).Rows
                        nChild = Tree.Rows(iRowLeaf).Node
                        nChild.AddNode(NodeTypeEnum.LastChild, Common.CommonFunction.CheckNull(drRoom("ms"), True, True))
                        nChild.Expanded = True
                        iRowParent += 1
                        Tree.SetData(iRowParent, 1, Common.CommonFunction.CheckNull(drRoom("dm"), True, True))
                    Next
                Next
            Next
            ' Collapsing level 2 hides rooms under each subject while spots and their subjects
            ' stay visible.
            With Tree
                If .Rows.Count > 1 Then
                    .Row = 1
                    Dim Nd As Node
                    For iRow = 1 To .Rows.Count - 1
                        Nd = .Rows(iRow).Node
                        If Nd.Level = 2 Then
                            Nd.Expanded = False
                        End If
                    Next
                End If
                If .Rows.Count > 2 Then
                    Tree.Row = 2
                End If
            End With

        Catch Excep As Exception
            Throw New Exception(Excep.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Ignores clicks during a build. It also ignores clicks when only the hidden row and the root
    ''' exist, since there is no node to filter on.
    ''' </summary>
    Private Sub Tree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tree.Click
        If blNowCreateTree Then Exit Sub
        If Tree.Rows.Count = 2 Then Exit Sub
        ' A click on the root is moved to the first child, so NowNode is the root only until the
        ' first click after a build.
        If Tree.Row = 1 Then Tree.Row = 2
        ' Every click, including a repeat click on the same node, rebuilds the condition and sends
        ' it to the host again.
        NowNode = Tree.Rows(Tree.Row).Node
        CreateSendCondition()
    End Sub
End Class
End Namespace
