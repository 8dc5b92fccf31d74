<%@ Page Language="C#" MasterPageFile="~/MasterPage.master" AutoEventWireup="false" Inherits="SupportReport" Title="Fehlerbericht" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate>
  <asp:Menu ID="Menu1" runat="server" Orientation="Horizontal" RenderingMode="Table" DataSourceID="SiteMapDataSource1" />
  <asp:Label ID="Label6" runat="server" Text="Fehlerbericht an den Support" /><br />
  <asp:Label ID="lbl_Supportid" runat="server" Text="Support-ID" AssociatedControlID="txtSupportID" /> <asp:TextBox ID="txtSupportID" runat="server" ReadOnly="true" /><br />
  <asp:Label ID="lbl_fromemail" runat="server" Text="Ihre E-Mail" AssociatedControlID="txtfrom" /> <asp:TextBox ID="txtfrom" runat="server" />
  <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtfrom" ValidationExpression="[^@\s]+@[^@\s]+" ErrorMessage="Ungültige E-Mail-Adresse" />
  <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtfrom" ErrorMessage="E-Mail fehlt" /><br />
  <asp:Label ID="lbl_Sender" runat="server" Text="Datum und Zeit des Fehlers" AssociatedControlID="txtZeit" /> <asp:TextBox ID="txtZeit" runat="server" /><br />
  <asp:Label ID="Label1" runat="server" Text="Fehlerbeschreibung" AssociatedControlID="txtMessagetext" /> <asp:TextBox ID="txtMessagetext" runat="server" TextMode="MultiLine" />
  <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtMessagetext" ErrorMessage="Beschreibung fehlt" /><br />
  <asp:Button ID="Button1" runat="server" Text="Senden" OnClick="Button1_Click" />
  <asp:Label ID="Label2" runat="server" Visible="false" Text="Der Fehlerbericht wurde gesendet." />
  <asp:Label ID="lblerror" runat="server" Visible="false" EnableViewState="false" ForeColor="Red" />
</ContentTemplate></asp:UpdatePanel>
<asp:SiteMapDataSource ID="SiteMapDataSource1" runat="server" StartingNodeUrl="~/Support/Support.aspx" ShowStartingNode="false" />
</asp:Content>
