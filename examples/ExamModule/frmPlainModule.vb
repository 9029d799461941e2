Namespace ExamModule
    ''' <summary>
    ''' 示例功能窗体：没有单位树，只显示自己的名称。
    ''' </summary>
    Public Class frmPlainModule
        Inherits Form
        Public labInfo As New Label With {.Dock = DockStyle.Fill}

        Public Sub New(ByVal lvUserInfo As Object)
            ' lvUserInfo is used late bound, so any object with a UserName member works; one
            ' without it throws at run time.
            labInfo.Text = "示例功能窗体 " & lvUserInfo.UserName
            Controls.Add(labInfo)
        End Sub

        Public Sub New(ByVal lvLabel As String, ByVal lvUserInfo As Object)
            Me.New(lvUserInfo)
            ' This runs after the one-argument constructor, so the label is appended after the
            ' base text and a space.
            labInfo.Text &= " " & lvLabel
        End Sub
    End Class
End Namespace
