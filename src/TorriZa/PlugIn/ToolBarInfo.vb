Namespace TorriZa.PlugIn
    ''' <summary>
    ''' 配置文件 SysToolBar 表中的一个工具栏项。
    ''' </summary>
    Public Class ToolBarInfo
        ''' <summary>
        ''' A field-only record like ConfigSysInfo, without its Grade, ParentID, ImagesIndex,
        ''' MenuName or FormObject fields.
        ''' </summary>
        Public TPKID As Integer
        Public Name As String
        Public Description As String
        Public Location As String
        Public Type As String
        Public SystemID As Integer
        Public OpenType As Integer
        Public DllName As String
    End Class
End Namespace
