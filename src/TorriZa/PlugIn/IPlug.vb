' Declares what a plug-in must implement: a main client form reference, parent and own captions
' and descriptions, toolbar setup and explorer-bar click handling.
Namespace TorriZa.PlugIn
    Public Interface IPlug
        Property AppMain() As TorriZa.PlugIn.UserBase.frmClientMain
        Property ParentCaption() As String
        Property ParentDescription() As String
        Property Caption() As String
        Property Description() As String
        Sub InitializeToolbar()
        Sub DoExplorerBarClick(ByVal e As DevComponents.DotNetBar.ButtonItem)

    End Interface
End Namespace
