<%@ Page Language="C#" AutoEventWireup="false" Inherits="_Default" %>
<!DOCTYPE html>
<html>
<head runat="server"><meta charset="utf-8" /><title>Fax Server</title></head>
<body>
<form id="form1" runat="server">
  <asp:Label ID="Label3" runat="server" Text="No fax server installation was found on this machine." />
</form>
</body>
</html>
