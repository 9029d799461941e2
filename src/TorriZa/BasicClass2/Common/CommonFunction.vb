Namespace TorriZa.BasicClass2.Common
    Public Class CommonFunction
        ''' <summary>
        ''' 取字段值的文本（去掉前后空格）；Nothing 和 DBNull 得到 ""。
        ''' </summary>
        Public Shared Function CheckNull(ByVal value As Object, ByVal sType As String) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            ' CStr turns a number such as 12 into "12", and Trim then drops the outer spaces, so "
            ' ab " gives "ab".
            Return Trim(CStr(value))
        End Function

        Public Shared Function CheckNull(ByVal value As Object, ByVal blTrim As Boolean, ByVal blString As Boolean) As String
            ' This overload delegates to the two-argument form, so it returns the same trimmed
            ' text.
            Return CheckNull(value, "字符")
        End Function
    End Class
End Namespace
