<%@ Page Language="C#" MasterPageFile="~/MasterPage.master" AutoEventWireup="true" Inherits="EmpfangeneFaxe" Title="Empfangene Faxe" %>
<asp:Content ID="Content1" ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
<asp:UpdatePanel ID="UpdatePanel1" runat="server"><ContentTemplate>
  <asp:Label ID="Label1" runat="server" Text="Empfangene Faxe" />
  <asp:GridView ID="GVSendFaxes" runat="server" AutoGenerateColumns="true" OnPageIndexChanging="GVSendFaxes_PageIndexChanging" OnPageIndexChanged="GVSendFaxes_PageIndexChanged" />
  <asp:GridView ID="GridView1" runat="server" AutoGenerateColumns="true" Visible="false" />
  <asp:Label ID="lblerror" runat="server" Visible="false" EnableViewState="false" ForeColor="Red" />
</ContentTemplate></asp:UpdatePanel>
<asp:AccessDataSource ID="Access_SentFaxes" runat="server" />
</asp:Content>
