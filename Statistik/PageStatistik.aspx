<%@ Page Language="C#" MasterPageFile="~/MasterPage.master" AutoEventWireup="false" Inherits="cPageStatistik" Title="Statistik" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate>
  <asp:Menu ID="Menu1" runat="server" Orientation="Horizontal" RenderingMode="Table">
    <Items><asp:MenuItem Text="Heute" Value="0" /></Items>
  </asp:Menu>
  <asp:Label ID="Label4" runat="server" Text="Statistik von heute" />
  <div><asp:Label ID="Label1" runat="server" BackColor="#FFFFFF" Text="&nbsp;" /> <asp:Label ID="Label5" runat="server" Text="Filter" /></div>
  <div><asp:Label ID="Label2" runat="server" BackColor="#FF0000" Text="&nbsp;" /> <asp:Label ID="Label6" runat="server" Text="Links" /></div>
  <div><asp:Label ID="Label3" runat="server" BackColor="#DEB887" Text="&nbsp;" /></div>
  <asp:GridView ID="gvheute" runat="server" Visible="false" />
</ContentTemplate></asp:UpdatePanel>
</asp:Content>
