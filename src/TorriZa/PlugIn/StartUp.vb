Namespace TorriZa.PlugIn
    ''' <summary>
    ''' 程序入口。SignIn 是登录的简单替身（stand-in）：不验证口令，只从 users 表读出命令行给出的用户。
    ''' </summary>
    Public Module StartUp
        Sub Main(ByVal args() As String)
            Application.EnableVisualStyles()
            ' The first command-line argument is the user code; without one, ADMIN is used.
            Dim lvUserInfo As BasicClass2.UserInfo = SignIn(If(args.Length > 0, args(0), "ADMIN"))
            ' When SignIn returns Nothing, Main ends without showing a window.
            If lvUserInfo IsNot Nothing Then Application.Run(New UserBase.frmClientMain(lvUserInfo))
        End Sub

        ''' <summary>
        ''' 读出用户的姓名、角色和不能使用的菜单名（users.denied，以逗号分隔），生成用户信息；没有该用户时提示并返回 Nothing。
        ''' </summary>
        Public Function SignIn(ByVal lvUserCode As String) As BasicClass2.UserInfo
            ' Building UserInfo reads Config.xml and the grade table first, so those failures
            ' throw before any user lookup.
            Dim lvUserInfo As New BasicClass2.UserInfo
            ' UPPER on both sides makes the match case-insensitive. If several rows match, only
            ' the first is used.
            Dim lvUsers As DataTable = lvUserInfo.DBAccess.QueryData("SELECT user_code, user_name, rule_name, denied FROM users WHERE UPPER(user_code)=UPPER(@p0)", lvUserCode).Tables(0)
            If lvUsers.Rows.Count = 0 Then
                MsgBox("用户 " & lvUserCode & " 不存在！", MsgBoxStyle.Exclamation, "登录")
                Return Nothing
            End If
            Dim lvUser As DataRow = lvUsers.Rows(0)
            lvUserInfo.UserCode = lvUser("user_code")
            lvUserInfo.UserName = lvUser("user_name")
            lvUserInfo.UserRuleName = lvUser("rule_name")
            ' CheckNull turns a NULL denied into "". A value such as " a, ,b" adds "a" and "b",
            ' and blank items are skipped.
            For Each lvMenu As String In Split(BasicClass2.Common.CommonFunction.CheckNull(lvUser("denied"), "字符"), ",")
                If Trim(lvMenu) <> "" Then lvUserInfo.RightColl.Add(Trim(lvMenu))
            Next
            Return lvUserInfo
        End Function
    End Module
End Namespace
