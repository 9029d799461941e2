Namespace TorriZa.BasicClass2
    ''' <summary>
    ''' 登录用户及本单位的信息，传给主窗体和每个功能窗体（窗体以后期绑定使用它）。
    ''' </summary>
    Public Class UserInfo
        Public ResHas As New Hashtable
        ''' <summary>
        ''' The trailing separator is trimmed so that "\Config.xml" can be appended without a
        ''' doubled separator.
        ''' </summary>
        Public AppPath As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
        Public ParentForm As Object
        Public UserCode As String
        Public UserName As String
        Public UserRuleName As String
        ''' <summary>该用户不能使用的菜单名。</summary>
        Public RightColl As New Collection
        Public UnitCode As String
        Public UnitName As String
        Public ExamID As String
        Public IsMakeup As Boolean
        Public CloseParentForm As Boolean = False
        ''' <summary>主窗体中已打开的功能窗体，按窗体名为键。</summary>
        Public FormsColl As New Collection
        Public UserDataSet As New DataSet
        Public DBAccess As New DBAccess

        ''' <summary>
        ''' 从 AppPath 下 Config.xml 的 EduInfo 行读出单位信息，从数据库读出代码表。
        ''' </summary>
        Public Sub New()
            ResHas.Add("icoInfo", SystemIcons.Information)
            ResHas.Add("icoWarn", SystemIcons.Warning)
            ResHas.Add("icoError", SystemIcons.Error)
            Dim lvConfig As New DataSet
            ' A missing Config.xml, a missing EduInfo table or an empty one throws here, and the
            ' exception leaves the constructor.
            lvConfig.ReadXml(AppPath & "\Config.xml")
            With lvConfig.Tables("EduInfo").Rows(0)
                UnitCode = .Item("UnitCode")
                UnitName = .Item("UnitName")
                ExamID = .Item("ExamID")
                ' Only the text "1" gives True; "0" or "true" give False.
                IsMakeup = (.Item("IsMakeup") = "1")
            End With
            ' The table is copied because a DataTable can belong to only one DataSet, and the
            ' DataSet returned by QueryData already owns it.
            UserDataSet.Tables.Add(DBAccess.QueryData("SELECT d, m FROM 年级代码 ORDER BY d").Tables(0).Copy())
            UserDataSet.Tables(0).TableName = "年级代码"
        End Sub

        Public Function Today(ByVal withTime As Boolean) As String
            Return Format(Now, IIf(withTime, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd"))
        End Function

        ''' <summary>
        ''' 学生年级代码的 SQL 表达式：入学年份 EnterDate，为空时取 '200' + 学号首位（同 frmAlterTable 的填法）。
        ''' </summary>
        Public Function GetGrade(ByVal stuCodeColumn As String, ByVal enterDateColumn As String) As String
            ' This returns SQL text, not a value. GetGrade("StuCode", "EnterDate") gives
            ' COALESCE(NULLIF(EnterDate,''),'200'+LEFT(StuCode,1)), so an empty or NULL EnterDate
            ' falls back to the second expression.
            Return "COALESCE(NULLIF(" & enterDateColumn & ",''),'200'+LEFT(" & stuCodeColumn & ",1))"
        End Function

        ''' <summary>
        ''' 在窗体 lvForm 的状态栏中显示信息。
        ''' </summary>
        Public Sub AppInfo(ByVal lvForm As Object, ByVal strInfo As String)
            ' lvForm is late bound: it needs a stbInfo member whose Panels holds at least one
            ' panel.
            lvForm.stbInfo.Panels(0).Text = strInfo
        End Sub

        ''' <summary>
        ''' 把数据库记下的错误显示在主窗体的状态栏中，然后清空记录。
        ''' </summary>
        Public Sub ShowErrRecord(ByVal lvUserInfo As Object)
            ' This works on the object passed in, not on Me, and ParentForm must offer AppInfo
            ' taking one string. Clearing afterwards keeps the same error from being shown twice.
            If lvUserInfo.DBAccess.ErrRecord <> "" Then
                lvUserInfo.ParentForm.AppInfo("错误：" & lvUserInfo.DBAccess.ErrRecord)
                lvUserInfo.DBAccess.ErrRecord = ""
            End If
        End Sub
    End Class
End Namespace
