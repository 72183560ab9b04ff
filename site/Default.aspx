<%@ Page Inherits="_Default" %>
<!DOCTYPE html>
<html>
<head runat="server"><title>CP theme</title></head>
<body>
<form id="form1" runat="server">
<asp:Menu ID="menuReports" runat="server" SkinID="sknReports">
  <Items>
    <asp:MenuItem Text="Reports"><asp:MenuItem Text="Monthly" /></asp:MenuItem>
  </Items>
</asp:Menu>
<asp:Menu ID="menuMain" runat="server">
  <Items>
    <asp:MenuItem Text="Home"><asp:MenuItem Text="About" /></asp:MenuItem>
  </Items>
</asp:Menu>
<asp:Panel ID="panelDetails" runat="server">
  <asp:Label ID="labelTitle" runat="server" SkinID="headertext" Text="Details" />
  <asp:Label ID="labelName" runat="server" Text="Name" />
  <asp:TextBox ID="textName" runat="server" />
</asp:Panel>
<asp:DropDownList ID="listKind" runat="server"><asp:ListItem Text="Monthly" /></asp:DropDownList>
<asp:FileUpload ID="fileReport" runat="server" />
<asp:Button ID="buttonSave" runat="server" Text="Save" />
<asp:GridView ID="grid" runat="server" />
</form>
</body>
</html>
