<%@ Page Language="VB" AutoEventWireup="false" ViewStateEncryptionMode="Always" Inherits="navigation_processnode" CodeBehind="~/navigation/processnode.aspx.vb" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
<script src="/App_JScript/jquery-1.12.4.min.js" type="text/javascript"></script>
    <title></title>

<script type="text/javascript">
    function processNodeDrop() {
        eval($("#ProcessNodeDropButton").attr('href'));
    }

    function processNodeExpand() {
        eval($("#ProcessNodeExpandButton").attr('href'));
    }

    function processNodeCollapse() {
        eval($("#ProcessNodeCollapseButton").attr('href'));
    }
</script>

</head>
<body>
    <form id="form1" runat="server">

    <asp:TextBox ID="SourceNodeValue" runat="server" style="display: none;"></asp:TextBox>
    <asp:TextBox ID="SourceNodeText" runat="server" style="display: none;"></asp:TextBox>
    <asp:TextBox ID="SourceNodePrivate" runat="server" style="display: none;"></asp:TextBox>
    <asp:TextBox ID="SourceNodeFolder" runat="server" style="display: none;"></asp:TextBox>
    <asp:TextBox ID="SourceNodePropagatePermissions" runat="server" style="display: none;"></asp:TextBox>
    <asp:TextBox ID="DestNodeValue" runat="server" style="display: none;"></asp:TextBox>
    <asp:TextBox ID="DestNodeText" runat="server" style="display: none;"></asp:TextBox>
    <asp:TextBox ID="DestNodeFolder" runat="server" style="display: none;"></asp:TextBox>
    <asp:TextBox ID="DestNodePropagatePermissions" runat="server" style="display: none;"></asp:TextBox>
    <asp:TextBox ID="DestNodePrivate" runat="server" style="display: none;"></asp:TextBox>
    <asp:LinkButton ID="ProcessNodeDropButton" runat="server" CausesValidation="false"></asp:LinkButton>
    <asp:LinkButton ID="ProcessNodeExpandButton" runat="server" CausesValidation="false"></asp:LinkButton>
    <asp:LinkButton ID="ProcessNodeCollapseButton" runat="server" CausesValidation="false"></asp:LinkButton>
    <asp:TextBox ID="CtrlPressed" runat="server" style="display: none;"></asp:TextBox>
    <asp:TextBox ID="ExpandStatus" runat="server" style="display: none;"></asp:TextBox>

    </form>
</body>
</html>
