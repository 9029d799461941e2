Namespace ExamModule
    ''' <summary>
    ''' 示例功能窗体：向主窗体要一棵单位树，显示单位树传来的条件、选中节点和年级。
    ''' </summary>
    Public Class frmTreeModule
        Inherits Form
        Private gUserInfo As Object
        ''' <summary>
        ''' The one-argument constructor leaves this as "", so CreateTree then takes the Case Else
        ''' branch.
        ''' </summary>
        Private cLabel As String = ""
        Public txtInfo As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill}

        Public Sub New(ByVal lvUserInfo As Object)
            gUserInfo = lvUserInfo
            Controls.Add(txtInfo)
        End Sub

        Public Sub New(ByVal lvLabel As String, ByVal lvUserInfo As Object)
            Me.New(lvUserInfo)
            cLabel = lvLabel
        End Sub

        ''' <summary>
        ''' 座次编排要考场考点树（传选中节点和年级），成绩合分要科目考场考点树，其余要地区学校树（传条件）。
        ''' </summary>
        Public Sub CreateTree()
            ' The tree is chosen by the label given to the constructor. Me is passed so the tree
            ' side gets this form, and only 座次编排 passes the fourth argument True. The whole call
            ' chain is late bound, so ParentForm and Explorer must exist at run time.
            Select Case cLabel
                Case "座次编排"
                    gUserInfo.ParentForm.Explorer.CreateTree("考场考点学校树", True, Me, True)
                Case "成绩合分"
                    gUserInfo.ParentForm.Explorer.CreateTree("科目考场考点学校树", True, Me)
                Case Else
                    gUserInfo.ParentForm.Explorer.CreateTree("地区学校树", True, Me)
            End Select
        End Sub

        Public Sub AcceptCondition(ByVal Condition As String)
            ' Each of the three display methods overwrites txtInfo, so only the most recent call
            ' is shown.
            txtInfo.Text = "AcceptCondition: " & Condition
        End Sub

        Public Sub SetSelectNode(ByVal hsh As Hashtable)
            ' The keys are copied and sorted so the output order is fixed: {b=2, a=1} shows
            ' "SetSelectNode: a=1 b=2". The loop needs every key to be a String.
            Dim lvKeys As New ArrayList(hsh.Keys)
            lvKeys.Sort()
            txtInfo.Text = "SetSelectNode:"
            For Each lvKey As String In lvKeys
                txtInfo.Text &= " " & lvKey & "=" & hsh(lvKey)
            Next
        End Sub

        Public Sub SetSelectCbo(ByVal sGrade As String)
            txtInfo.Text = "SetSelectCbo: " & sGrade
        End Sub
    End Class
End Namespace
