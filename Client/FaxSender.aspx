<%@ Page Language="C#" MasterPageFile="~/MasterPage.master" AutoEventWireup="true" Inherits="FaxSender" Title="Fax senden" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<asp:Label ID="Label1" runat="server" Text="Fax senden" />
<asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate>
  <table>
    <tr><td><asp:Label ID="lblNumber" runat="server" Text="Faxnummer" AssociatedControlID="txtNumber" /></td>
      <td><asp:Label ID="Label4" runat="server" Text="(mehrere mit ; trennen)" />
        <asp:TextBox ID="txtNumber" runat="server" />
        <asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/images/button.gif" AlternateText="Adressbuch" CausesValidation="false" OnClick="ImageButton1_Click" />
        <asp:Label ID="lblfaxnr" runat="server" Visible="false" ForeColor="Red" Text="Bitte eine Faxnummer angeben" /></td></tr>
    <tr><td><asp:Label ID="lblAddress" runat="server" Text="E-Mail" AssociatedControlID="txtAddress" /></td>
      <td><asp:Label ID="Label3" runat="server" Text="(Bestätigung an)" />
        <asp:TextBox ID="txtAddress" runat="server" />
        <asp:Label ID="lblmail" runat="server" Visible="false" ForeColor="Red" Text="Bitte eine E-Mail-Adresse angeben" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator2" runat="server" ControlToValidate="txtAddress" ValidationExpression="[^@\s]+@[^@\s]+" ErrorMessage="Ungültige E-Mail-Adresse" /></td></tr>
    <tr><td><asp:Label ID="lblTime" runat="server" Visible="false" ForeColor="Red" Text="Bitte eine Zeit angeben" /></td>
      <td><asp:TextBox ID="txtTime" runat="server" /> <asp:Label ID="lblZeit" runat="server" Text="Sendezeit" /></td></tr>
    <tr><td><asp:Label ID="lblAnzahl" runat="server" Text="Wählversuche" AssociatedControlID="txtAmount" /></td>
      <td><asp:TextBox ID="txtAmount" runat="server" />
        <asp:Label ID="lblwaehlen" runat="server" Visible="false" ForeColor="Red" Text="Bitte die Anzahl der Wählversuche angeben" /></td></tr>
    <tr><td><asp:Label ID="lblDatei" runat="server" Text="Datei" AssociatedControlID="FLFileUpload" /></td>
      <td><asp:Label ID="Label2" runat="server" Text="(pdf, tif, txt, ...)" />
        <asp:FileUpload ID="FLFileUpload" runat="server" />
        <asp:Label ID="lblFax2send" runat="server" Visible="false" ForeColor="Red" Text="Bitte eine Datei auswählen" />
        <asp:Label ID="lblExtension" runat="server" Visible="false" ForeColor="Red" Text="Dieser Dateityp kann nicht gefaxt werden" /></td></tr>
  </table>
  <asp:Label ID="lblerror" runat="server" Visible="false" ForeColor="Red" />
</ContentTemplate></asp:UpdatePanel>
<asp:Button ID="btnCancel" runat="server" Text="Abbrechen" CausesValidation="false" />
<asp:Button ID="btnSend" runat="server" Text="Senden" OnClick="btnSend_Click1" />
<asp:UpdateProgress ID="UpdateProgress1" runat="server" AssociatedUpdatePanelID="UpdatePanel1"><ProgressTemplate>...</ProgressTemplate></asp:UpdateProgress>
</asp:Content>
