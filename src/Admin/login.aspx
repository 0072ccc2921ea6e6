<%@ Page Language="VB" MasterPageFile="masterpage.master" AutoEventWireup="true" Inherits="login" CodePage="65001" %>
<asp:Content ID="Content1" ContentPlaceHolderID="Content" runat="Server">
<p class="aspnetmaker ewTitle"><%= Language.Phrase("Login") %></p>
<% Login_page.ShowMessage() %>
<form action="login.aspx" method="post" name="flogin" id="flogin">
<table class="ewTable">
<tr><td><%= Language.Phrase("Username") %></td><td><input type="text" name="username" id="username" value="<%= ew_HtmlEncode(Login_page.UserName) %>" /></td></tr>
<tr><td><%= Language.Phrase("Password") %></td><td><input type="password" name="password" id="password" /></td></tr>
<tr><td></td><td><label><input type="checkbox" name="rememberme" id="rememberme" value="a" /><%= Language.Phrase("RememberMe") %></label></td></tr>
</table>
<input type="submit" name="btnSubmit" id="btnSubmit" value="<%= ew_BtnCaption(Language.Phrase("Login")) %>" />
</form>
</asp:Content>
