<%@ Page Language="VB" AutoEventWireup="false" CodeFile="processwrslmanuallaunch.aspx.vb" Inherits="hosts_processwrslmanuallaunch" EnableSessionState="True" ViewStateEncryptionMode="Always" MasterPageFile="" Async ="true" %>
<%@ Register assembly="Telerik.Web.UI" namespace="Telerik.Web.UI" tagprefix="telerik" %>
<%@ Import Namespace="System.Web.Security.AntiXss" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head >
<script src="/App_JScript/jquery-1.12.4.min.js" type="text/javascript"></script>    
<title></title>
<telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
<script type="text/javascript">

    function processManualLaunch() {
        eval($("#ProcessManualLaunch").attr('href'));
    }    
</script>
</telerik:RadCodeBlock>
</head>
<body>
    <form id="form1" runat="server">
    <telerik:RadScriptManager ID="RadScriptManager1" runat="server" AsyncPostBackTimeout="3600">   
    </telerik:RadScriptManager> 

    <a ID="ProcessManualLaunch" href="#" onserverclick="ProcessManualLaunchClick" runat="server"></a>
  
    </form>
</body>
</html>
