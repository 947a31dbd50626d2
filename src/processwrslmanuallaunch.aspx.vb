Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI

Partial Class hosts_processwrslmanuallaunch
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on the anchor's server click; a missing session key yields Nothing, which
    ''' JavaScriptStringEncode turns into an empty string.
    ''' </summary>
    Public Sub ProcessManualLaunchClick()
        Dim vbArgument As String

        Dim vbParm1 As String = Session("WRSL_P1")
        Dim vbParm2 As String = Session("WRSL_P2")
        Dim vbParm3 As String = Session("WRSL_RemoteConnectionType")
        Dim vbParm4 As String = Session("WRSL_HostName")
        Dim vbParm5 As String = Session("WRSL_KeySleep")
        Dim vbParm6 As String = Session("WRSL_FileTransfer")
        ' Values are escaped for single-quoted JavaScript literals; the recording id goes sixth,
        ' the file-transfer flag last.
        vbArgument = "parent.openRSLTab(" & "'" & HttpUtility.JavaScriptStringEncode(vbParm1) & "','" & HttpUtility.JavaScriptStringEncode(vbParm2) & "','" & HttpUtility.JavaScriptStringEncode(vbParm3) & "','" & HttpUtility.JavaScriptStringEncode(vbParm4) & "','" & HttpUtility.JavaScriptStringEncode(vbParm5) & "','" & HttpUtility.JavaScriptStringEncode(CStr(Session("SessionRecordingID"))) & "','" & HttpUtility.JavaScriptStringEncode(vbParm6) & "');"
        ScriptManager.RegisterStartupScript(Page, Me.GetType(), "OpenWindow", vbArgument, True)

    End Sub


End Class
