<%@ Page Language="C#" AutoEventWireup="false" Inherits="UploadTest._Default" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>UploadTest</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:FileUpload ID="FileUpload1" runat="server" />
        <asp:RadioButtonList ID="RadioButtonList1" runat="server">
            <asp:ListItem Value="0">FileSystemObject</asp:ListItem>
            <asp:ListItem Value="1" Selected="True">DirectoryInfo</asp:ListItem>
        </asp:RadioButtonList>
        <asp:Button ID="Button2" runat="server" Text="Upload" OnClick="Button1_Click" />
        <br />
        <asp:Label ID="Label1" runat="server"></asp:Label>
        <br />
        <asp:Image ID="Image1" runat="server" Visible="false" />
    </form>
</body>
</html>
