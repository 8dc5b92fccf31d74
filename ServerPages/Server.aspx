<%@ Page Language="C#" MasterPageFile="~/MasterPage.master" AutoEventWireup="false" Inherits="Server" Title="Server" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate>
  <asp:Menu ID="Menu1" runat="server" Orientation="Horizontal" RenderingMode="Table">
    <Items>
      <asp:MenuItem Text="Server hinzufügen" Value="0" />
      <asp:MenuItem Text="Serverliste" Value="1" />
    </Items>
  </asp:Menu>
  <asp:MultiView ID="MultiView1" runat="server">
    <asp:View ID="View1" runat="server">
      <asp:Panel ID="Panel1" runat="server">
        <asp:Label ID="Label3" runat="server" Text="Neuen Server hinzufügen" />
        <asp:ImageButton ID="btninfo" runat="server" ImageUrl="~/images/button.gif" AlternateText="Info" />
        <br /><asp:Label ID="Label1" runat="server" Text="Adresse:" AssociatedControlID="txtIP" />
        <asp:TextBox ID="txtIP" runat="server" />
        <br /><asp:Label ID="Label2" runat="server" Text="Port:" AssociatedControlID="txtport" />
        <asp:TextBox ID="txtport" runat="server" />
        <asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="txtIP" ValidationExpression="[\w.\-]+" ErrorMessage="Ungültige Adresse" />
        <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtIP" ErrorMessage="Adresse fehlt" />
        <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtport" ErrorMessage="Port fehlt" />
        <br /><asp:Button ID="btnAdd" runat="server" Text="Hinzufügen" OnClick="Button2_Click" />
        <asp:LinkButton ID="btnClose" runat="server" Text="Schließen" CausesValidation="false" OnClick="Button1_Click" />
      </asp:Panel>
      <cc1:AnimationExtender ID="OpenAnimation" runat="server" TargetControlID="btninfo" />
      <cc1:AnimationExtender ID="CloseAnimation" runat="server" TargetControlID="btnClose" />
    </asp:View>
    <asp:View ID="View2" runat="server">
      <asp:GridView ID="GVServers" runat="server" AutoGenerateColumns="false">
        <Columns>
          <asp:TemplateField HeaderText="Aktiv">
            <ItemTemplate><asp:CheckBox ID="CheckBox1" runat="server" AutoPostBack="true" Checked='<%# Convert.ToBoolean(Eval("[0]")) %>' OnCheckedChanged="CheckBox1_CheckedChanged" /></ItemTemplate>
          </asp:TemplateField>
          <asp:BoundField DataField="Servername" HeaderText="Servername" />
          <asp:BoundField DataField="Port" HeaderText="Port" />
          <asp:TemplateField HeaderText="Status">
            <ItemTemplate><asp:Image ID="StatusImage" runat="server" ImageUrl='<%# "~/images/" + Eval("Status") %>' /></ItemTemplate>
          </asp:TemplateField>
          <asp:TemplateField HeaderText="Aktion">
            <ItemTemplate><asp:Button ID="Button1" runat="server" CausesValidation="false" Text='<%# Eval("[4]") %>' OnClick="ChangeServiceStatus" /></ItemTemplate>
          </asp:TemplateField>
          <asp:TemplateField>
            <ItemTemplate><asp:ImageButton ID="ImageButton1" runat="server" CausesValidation="false" ImageUrl="~/images/button.gif" AlternateText="Löschen" OnClick="ImageButton1_Click" /></ItemTemplate>
          </asp:TemplateField>
        </Columns>
      </asp:GridView>
      <asp:Label ID="lblerror" runat="server" Visible="false" ForeColor="Red" />
    </asp:View>
  </asp:MultiView>
</ContentTemplate></asp:UpdatePanel>
<asp:SiteMapDataSource ID="SiteMapDataSource1" runat="server" />
</asp:Content>
