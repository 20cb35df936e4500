<%@ Control Language="VB" AutoEventWireup="false" CodeBehind="PelraviaDatePicker.ascx.vb" Inherits="Pelravia.UserControls.PelraviaDatePicker" %>
<asp:TextBox ID="uxDate" runat="server" CssClass="form-control" MaxLength="10"></asp:TextBox>
