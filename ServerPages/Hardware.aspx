<%@ Page Language="C#" MasterPageFile="~/MasterPage.master" AutoEventWireup="false" Inherits="Hardware" Title="Hardware" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate>
  <asp:Menu ID="Menu1" runat="server" Orientation="Horizontal" RenderingMode="Table" OnMenuItemClick="Menu1_MenuItemClick">
    <Items>
      <asp:MenuItem Text="Info" Value="0" />
      <asp:MenuItem Text="Kanäle" Value="1" />
      <asp:MenuItem Text="Aktive Geräte" Value="2" />
    </Items>
  </asp:Menu>
  <asp:GridView ID="gvDevices" runat="server" AutoGenerateColumns="false" OnSelectedIndexChanged="gvDevices_SelectedIndexChanged">
    <Columns>
      <asp:BoundField DataField="Device" HeaderText="Gerät" />
      <asp:BoundField DataField="Kanal" HeaderText="Kanäle" />
      <asp:BoundField DataField="Status" HeaderText="Status" />
      <asp:BoundField DataField="Beschreibung" HeaderText="Beschreibung" />
      <asp:ImageField DataImageUrlField="Image" DataImageUrlFormatString="~/images/{0}" />
      <asp:TemplateField HeaderText="Aktiv">
        <ItemTemplate><asp:CheckBox ID="CheckBox1" runat="server" AutoPostBack="true" Checked='<%# Convert.ToBoolean(Eval("checked")) %>' OnCheckedChanged="CheckBox1_CheckedChanged" /></ItemTemplate>
      </asp:TemplateField>
      <asp:TemplateField>
        <ItemTemplate>
          <asp:Button ID="Button2" runat="server" Visible='<%# Convert.ToBoolean(Eval("visible")) %>' Text="Info" CommandArgument='<%# Eval("bt1") %>' OnClick="Button2_Click" />
          <asp:Button ID="Button3" runat="server" Visible='<%# Convert.ToBoolean(Eval("visible")) %>' Text="Kanäle" CommandArgument='<%# Eval("bt2") %>' OnClick="Button3_Click" />
        </ItemTemplate>
      </asp:TemplateField>
    </Columns>
  </asp:GridView>
  <asp:MultiView ID="MultiView1" runat="server">
    <asp:View ID="View1" runat="server">
      <asp:GridView ID="gvinfo" runat="server" />
      <asp:CheckBox ID="cbUseDevice" runat="server" Text="Gerät verwenden" />
    </asp:View>
    <asp:View ID="View2" runat="server">
      <asp:GridView ID="gvKanal" runat="server" />
      <asp:DropDownList ID="DropDownList1" runat="server" AutoPostBack="true" OnSelectedIndexChanged="DropDownList1_SelectedIndexChanged">
        <asp:ListItem Text="Sender" Value="0" />
        <asp:ListItem Text="Receiver" Value="1" />
      </asp:DropDownList>
    </asp:View>
    <asp:View ID="View3" runat="server">
      <asp:Label ID="Label1" runat="server" Text="Aktive Geräte" />
      <asp:GridView ID="GVISDNAktiv" runat="server" />
      <asp:CheckBox ID="cbAnalog" runat="server" Text="Analoge Geräte" AutoPostBack="true" OnCheckedChanged="CheckBox2_CheckedChanged" />
      <asp:GridView ID="gvAnalogAktiv" runat="server" />
      <asp:Button ID="Button1" runat="server" Text="Schließen" OnClick="Button1_Click1" />
    </asp:View>
  </asp:MultiView>
</ContentTemplate></asp:UpdatePanel>
</asp:Content>
