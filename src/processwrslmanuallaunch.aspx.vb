' Reads remote-launch settings saved in session state and registers a startup script that calls
' openRSLTab on the parent window when this page renders in the browser, passing those settings as
' string arguments.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI

Partial Class hosts_processwrslmanuallaunch
    Inherits System.Web.UI.Page

    Public Sub ProcessManualLaunchClick()
        Dim vbArgument As String

        Dim vbParm1 As String = Session("WRSL_P1")
        Dim vbParm2 As String = Session("WRSL_P2")
        Dim vbRemoteConnectionType As String = Session("WRSL_RemoteConnectionType")
        Dim vbHostName As String = Session("WRSL_HostName")
        Dim vbKeySleep As String = Session("WRSL_KeySleep")
        Dim vbFileTransfer As String = Session("WRSL_FileTransfer")
        ' Each value is encoded so quotes or backslashes cannot end its single-quoted literal;
        ' argument order is P1, P2, connection type, host name, key sleep, recording ID, file
        ' transfer.
        vbArgument = "parent.openRSLTab(" & "'" & HttpUtility.JavaScriptStringEncode(vbParm1) & "','" & HttpUtility.JavaScriptStringEncode(vbParm2) & "','" & HttpUtility.JavaScriptStringEncode(vbRemoteConnectionType) & "','" & HttpUtility.JavaScriptStringEncode(vbHostName) & "','" & HttpUtility.JavaScriptStringEncode(vbKeySleep) & "','" & HttpUtility.JavaScriptStringEncode(CStr(Session("SessionRecordingID"))) & "','" & HttpUtility.JavaScriptStringEncode(vbFileTransfer) & "');"
        ' True wraps the code in script tags, and a repeat registration using the key "OpenWindow"
        ' in one request is ignored.
        ScriptManager.RegisterStartupScript(Page, Me.GetType(), "OpenWindow", vbArgument, True)

    End Sub


End Class
