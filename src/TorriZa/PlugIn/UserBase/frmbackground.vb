Namespace TorriZa.PlugIn.UserBase
    ''' <summary>
    ''' 主窗体工作区中的空白背景窗体。
    ''' </summary>
    Public Class frmbackground
        Inherits System.Windows.Forms.Form
    End Class
End Namespace
