<%@ Page Language="C#" MasterPageFile="~/MasterPage.master" AutoEventWireup="false" Inherits="Warteschlange" Title="Warteschlange" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<asp:UpdatePanel ID="UpdatePanel1" runat="server">
  <Triggers><asp:PostBackTrigger ControlID="GVJobs" /></Triggers>
  <ContentTemplate>
  <asp:Menu ID="Menu1" runat="server" Orientation="Horizontal" RenderingMode="Table" OnMenuItemClick="Menu1_MenuItemClick">
    <Items><asp:MenuItem Text="Aktualisieren" Value="0" /></Items>
  </asp:Menu>
  <asp:GridView ID="GVJobs" runat="server" AutoGenerateColumns="false" OnSelectedIndexChanged="GVAdresses_SelectedIndexChanged">
    <Columns>
      <asp:BoundField DataField="nr" HeaderText="Nr." />
      <asp:BoundField DataField="benutzer" HeaderText="Benutzer" />
      <asp:BoundField DataField="email" HeaderText="E-Mail" />
      <asp:BoundField DataField="empfaengernummer" HeaderText="Empfängernummer" />
      <asp:BoundField DataField="gesendet" HeaderText="Gesendet" />
      <asp:BoundField DataField="versuche" HeaderText="Versuche" />
      <asp:BoundField DataField="status" HeaderText="Status" />
      <asp:BoundField DataField="dateityp" HeaderText="Dateityp" />
      <asp:TemplateField>
        <ItemTemplate><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/images/button.gif" AlternateText="Download" ToolTip='<%# Eval("datei") %>' OnClick="ImageButton1_Click" /></ItemTemplate>
      </asp:TemplateField>
    </Columns>
  </asp:GridView>
  </ContentTemplate>
</asp:UpdatePanel>
<asp:UpdateProgress ID="UpdateProgress1" runat="server" AssociatedUpdatePanelID="UpdatePanel1"><ProgressTemplate>...</ProgressTemplate></asp:UpdateProgress>
</asp:Content>
