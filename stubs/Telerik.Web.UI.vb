' Stand-in for the commercial control suite Telerik.Web.UI, which no registry here serves:
' only the controls that the page builds, with the members that it calls.
Namespace Telerik.Web.UI

    ''' <summary>The framework's own ScriptManager does the work, AsyncPostBackTimeout included.</summary>
    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    ''' <summary>A plain panel: Width, Height and CssClass.</summary>
    Public Class RadAjaxPanel
        Inherits Panel
    End Class

End Namespace
