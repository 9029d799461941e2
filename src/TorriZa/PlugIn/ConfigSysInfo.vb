Namespace TorriZa.PlugIn
    ''' <summary>
    ''' 配置文件 SysInfo 表中的一个导航项；FormObject 保存该项已打开的窗体。
    ''' </summary>
    Public Class ConfigSysInfo
        ''' <summary>
        ''' A plain record of public fields with no checks. Until they are assigned, the integers
        ''' are 0 and the strings are Nothing.
        ''' </summary>
        Public PKID As Integer
        Public Name As String
        Public Description As String
        Public Location As String
        Public Type As String
        Public Grade As Integer
        Public ParentID As Integer
        Public SystemID As Integer
        Public ImagesIndex As Integer
        Public OpenType As Integer
        Public MenuName As String
        Public DllName As String
        ''' <summary>
        ''' Typed Object so that a form of any type fits; Nothing means no form is held.
        ''' </summary>
        Public FormObject As Object
    End Class
End Namespace
