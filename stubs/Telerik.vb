' Stand-ins for the Telerik.Web.UI controls that the page builds (the library is not to be had here):
' each inherits the System.Web control it matches and adds nothing.
Namespace Telerik.Web.UI
    Public Class RadStyleSheetManager
        Inherits System.Web.UI.Control
    End Class

    Public Class RadScriptManager
        Inherits System.Web.UI.ScriptManager
    End Class

    Public Class RadAjaxManager
        Inherits System.Web.UI.WebControls.WebControl
    End Class

    Public Class RadAjaxPanel
        Inherits System.Web.UI.WebControls.Panel
    End Class
End Namespace
