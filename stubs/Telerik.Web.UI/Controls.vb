' Stand-in for the Telerik.Web.UI controls that the page uses, which no registry here serves:
' only the two classes the page names, on ASP.NET's own controls.
Imports System.Web.UI

Namespace Telerik.Web.UI

    ''' <summary>A script manager; ScriptManager renders the startup scripts registered with it.</summary>
    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    ''' <summary>A plain container that renders its children, code blocks included.</summary>
    Public Class RadCodeBlock
        Inherits Control
    End Class

End Namespace
