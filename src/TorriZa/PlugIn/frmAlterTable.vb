' On a Yes confirmation, runs schema changes on the Student and HisStudent tables through the
' late-bound gUserInfo object. Each table gains an EnterDate column, Student's copy is filled only
' before a fixed cutoff date, and two HisStudent columns are widened to VARCHAR(40). Failures of
' the column additions are ignored. Failures of the widening steps are kept in strErr and decide
' whether AppInfo reports success or the error.
Namespace TorriZa.PlugIn
Public Class frmAlterTable
    ''' <summary>
    ''' Called late-bound for DBAccess.QueryData and AppInfo, so the OK button needs the form built
    ''' with the second constructor.
    ''' </summary>
    Dim gUserInfo As Object

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal lvUserInfo As Object)
        InitializeComponent()
        gUserInfo = lvUserInfo
    End Sub

    Private Sub frmAlterTable_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TextBox1.Text = "    您将向当前学生信息库中添加以下列：" & vbCrLf & "               学生入学年份" & vbCrLf & "    单击'确定'进行添加,'关闭'取消操作."
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSure.Click
        Dim MsgBtn As MsgBoxResult
        Dim strSQL As String
        Dim strErr As String = ""
        ' Nothing in the database changes unless the user answers Yes.
        MsgBtn = MsgBox("您确定要添加?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "警告！")

        If MsgBtn = vbYes Then
            'ADD IN 2010-09
            Try
                strSQL = "ALTER TABLE Student ADD EnterDate VARCHAR(10)"
                ' Errors are swallowed, so a rerun after the column already exists carries on.
                gUserInfo.DBAccess.QueryData(strSQL)
            Catch ex As Exception
            End Try
            If Now.Date < CDate("2010-09-01") Then         '在学期中不宜赋值,学期末再行赋值
                ' Builds a year string from the first code character: for example, stu_code '812'
                ' gives '200' + '8' = '2008'.
                strSQL = "UPDATE Student SET EnterDate='200' + LEFT(stu_code,1)"
                gUserInfo.DBAccess.QueryData(strSQL)
            End If


            'ADD IN 2010-09
            Try
                strSQL = "ALTER TABLE HisStudent ADD EnterDate VARCHAR(10)"
                gUserInfo.DBAccess.QueryData(strSQL)
            Catch ex As Exception
            End Try
            Try
                strSQL = "ALTER TABLE HisStudent ALTER COLUMN pkID VARCHAR(40)"
                gUserInfo.DBAccess.QueryData(strSQL)
            Catch ex As Exception
                strErr = ex.Message
            End Try
            Try
                strSQL = "ALTER TABLE HisStudent ALTER COLUMN Stu_Code VARCHAR(40)"
                gUserInfo.DBAccess.QueryData(strSQL)
            Catch ex As Exception
                ' Overwrites any earlier message, so only the last widening failure is reported.
                strErr = ex.Message
            End Try

            ' Shown even when the ignored steps failed; a failed widening is shown instead.
            If strErr = "" Then
                gUserInfo.AppInfo(Me, "数据库更新成功!")
            Else
                gUserInfo.AppInfo(Me, "错误：" & strErr)
            End If


        Else
            Exit Sub

        End If

    End Sub
End Class
End Namespace
