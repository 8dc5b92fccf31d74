<%@ Page Language="C#" MasterPageFile="~/MasterPage.master" AutoEventWireup="false" Inherits="Adressen" Title="Adressbuch" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate>
  <asp:Menu ID="Menu1" runat="server" Orientation="Horizontal" RenderingMode="Table" OnMenuItemClick="Menu1_MenuItemClick">
    <Items>
      <asp:MenuItem Text="Adressen" Value="0" />
      <asp:MenuItem Text="Neuer Eintrag" Value="1" />
      <asp:MenuItem Text="Import" Value="2" />
    </Items>
  </asp:Menu>
  <asp:MultiView ID="MultiView1" runat="server" OnActiveViewChanged="MultiView1_ActiveViewChanged">
    <asp:View ID="View4" runat="server">
      <asp:XmlDataSource ID="XmlDataSource1" runat="server" XPath="/AddressBook/Address" EnableCaching="false" />
      <asp:GridView ID="GVAdresses" runat="server" AutoGenerateColumns="true">
        <Columns>
          <asp:TemplateField><ItemTemplate><asp:CheckBox ID="CheckBox1" runat="server" /></ItemTemplate></asp:TemplateField>
        </Columns>
      </asp:GridView>
      <asp:Button ID="Button7" runat="server" Text="An Faxnummer übergeben" OnClick="Button7_Click" />
      <asp:Button ID="Button10" runat="server" Text="Löschen" OnClick="Button10_Click" />
    </asp:View>
    <asp:View ID="View1" runat="server">
      <asp:Label ID="Label1" runat="server" Text="Name" AssociatedControlID="txtName" /> <asp:TextBox ID="txtName" runat="server" /><br />
      <asp:Label ID="Label2" runat="server" Text="E-Mail" AssociatedControlID="txtmail" /> <asp:TextBox ID="txtmail" runat="server" /><br />
      <asp:Label ID="Label3" runat="server" Text="Faxnummer" AssociatedControlID="txtfxnumber" /> <asp:TextBox ID="txtfxnumber" runat="server" /><br />
      <asp:Label ID="Label4" runat="server" Text="Firma" AssociatedControlID="txtcompany" /> <asp:TextBox ID="txtcompany" runat="server" /><br />
      <asp:Button ID="Button1" runat="server" Text="Speichern" OnClick="Button1_Click1" />
      <asp:Button ID="Button2" runat="server" Text="Abbrechen" OnClick="Button2_Click" />
    </asp:View>
    <asp:View ID="View2" runat="server">
      <asp:Button ID="Button3" runat="server" Text="Active Directory" OnClick="ADImport" /> <asp:Label ID="Label5" runat="server" Text="Aus dem Verzeichnis importieren" /><br />
      <asp:Button ID="Button4" runat="server" Text="Zurück" OnClick="Button1_Click" /> <asp:Label ID="Label6" runat="server" Text="Zur Adressliste" /><br />
      <asp:Button ID="Button5" runat="server" Text="Felder" OnClick="Button5_Click" /> <asp:Label ID="Label7" runat="server" Text="Felder anzeigen" /><br />
      <asp:Button ID="Button6" runat="server" Text="CSV" OnClick="Button6_Click" /> <asp:Label ID="Label8" runat="server" Text="Aus CSV importieren" /><br />
      <asp:Button ID="Button8" runat="server" Text="Import" />
      <asp:UpdateProgress ID="UpdateProgress1" runat="server"><ProgressTemplate>...</ProgressTemplate></asp:UpdateProgress>
      <asp:GridView ID="GridView1" runat="server" />
      <asp:CheckBoxList ID="CheckBoxList1" runat="server" />
      <asp:Button ID="btImportFields" runat="server" Text="Felder übernehmen" OnClick="btImportFields_Click" />
    </asp:View>
  </asp:MultiView>
</ContentTemplate></asp:UpdatePanel>
</asp:Content>
