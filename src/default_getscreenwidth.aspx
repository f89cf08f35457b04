<%@ Page Language="VB" AutoEventWireup="false" ViewStateEncryptionMode="Always" CodeBehind="default_getscreenwidth.aspx.vb" Inherits="hosts_default_getscreenwidth" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title></title>
    <asp:Literal ID="litHead" runat="server" />
    <script type="text/javascript" language="javascript">

        function GetScreenWidth() {
            var HostID = '<%=HttpUtility.JavaScriptStringEncode(Convert.ToString(Session("HostID")))%>';
            var HostFolder = '<%=HttpUtility.JavaScriptStringEncode(Convert.ToString(Session("HostFolder")))%>';
            var sortSeed = '<%=HttpUtility.JavaScriptStringEncode(Request.QueryString("SortSeed"))%>';
            var hostName = '<%=HttpUtility.JavaScriptStringEncode(Convert.ToString(Session("HostNameForTab")))%>';
            var query = window.location.search.substring(1);
            var vars = query.split('&');
            var viewHostFolder = '<%=HttpUtility.JavaScriptStringEncode(Request.QueryString("ViewHostFolder"))%>';
            var ReqLocation = '../hosts/hosts.aspx?HostID=' + HostID + '&SortSeed=' + sortSeed + '&HostFolder=' + HostFolder + '&QS=' + query + '&' + vars + '&focus=0&HostName=' + hostName;

            document.location = ReqLocation;
        }

     
    </script>
</head>
<body onload="GetScreenWidth()">
    <form id="form1" runat="server">
    <div>
    
    </div>
    </form>
</body>
</html>
