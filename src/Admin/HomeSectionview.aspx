<%@ page language="vb" masterpagefile="masterpage.master" autoeventwireup="true" inherits="HomeSectionview, App" codepage="65001" %>

<asp:content id="Content" contentplaceholderid="Content" runat="Server">
<% If ew_Empty(HomeSection.Export) Then %>
HomeSection_view.ValidateRequired = true; // uses JavaScript validation
<% End If %>
<p class="aspnetmaker ewTitle"><%= Language.Phrase("View") %>&nbsp;<%= Language.Phrase("TblTypeTABLE") %><%= HomeSection.TableCaption %>
&nbsp;&nbsp;<% HomeSection_view.ExportOptions.Render("body") %>
</p>
<% If ew_Empty(HomeSection.Export) Then %>
<p class="aspnetmaker">
<a href="<%= HomeSection_view.ListUrl %>"><%= Language.Phrase("BackToList") %></a>&nbsp;
<% If Security.CanAdd Then %>
<a href="<%= HomeSection_view.AddUrl %>"><%= Language.Phrase("ViewPageAddLink") %></a>&nbsp;
<% End If %>
<% If Security.CanEdit Then %>
<a href="<%= HomeSection_view.EditUrl %>"><%= Language.Phrase("ViewPageEditLink") %></a>&nbsp;
<% End If %>
<% If Security.CanDelete Then %>
<a href="<%= HomeSection_view.DeleteUrl %>"><%= Language.Phrase("ViewPageDeleteLink") %></a>&nbsp;
<% End If %>
<% End If %>
</p>
<% HomeSection_view.ShowPageHeader() %>
<% HomeSection_view.ShowMessage() %>
<p />
<table cellspacing="0" class="ewGrid"><tr><td class="ewGridContent">
<div class="ewGridMiddlePanel">
<table cellspacing="0" class="ewTable">
<% If HomeSection.Position.Visible Then ' Position %>
	<tr id="r_Position"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Position.FldCaption %></td>
		<td<%= HomeSection.Position.CellAttributes %>>
<div<%= HomeSection.Position.ViewAttributes %>><%= HomeSection.Position.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If HomeSection.Title_AR.Visible Then ' Title_AR %>
	<tr id="r_Title_AR"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Title_AR.FldCaption %></td>
		<td<%= HomeSection.Title_AR.CellAttributes %>>
<div<%= HomeSection.Title_AR.ViewAttributes %>><%= HomeSection.Title_AR.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If HomeSection.Title_EN.Visible Then ' Title_EN %>
	<tr id="r_Title_EN"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Title_EN.FldCaption %></td>
		<td<%= HomeSection.Title_EN.CellAttributes %>>
<div<%= HomeSection.Title_EN.ViewAttributes %>><%= HomeSection.Title_EN.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If HomeSection.Photo.Visible Then ' Photo %>
	<tr id="r_Photo"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Photo.FldCaption %></td>
		<td<%= HomeSection.Photo.CellAttributes %>>
<% If ew_NotEmpty(HomeSection.Photo.LinkAttributes) Then %>
<% If Not IsDBNull(HomeSection.Photo.Upload.DbValue) Then %>
<a<%= HomeSection.Photo.LinkAttributes %>><%= HomeSection.Photo.ViewValue %></a>
<% End If %>
<% Else %>
<% If Not IsDBNull(HomeSection.Photo.Upload.DbValue) Then %>
<%= HomeSection.Photo.ViewValue %>
<% End If %>
<% End If %>
</td>
	</tr>
<% End If %>
<% If HomeSection.Caption_AR.Visible Then ' Caption_AR %>
	<tr id="r_Caption_AR"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Caption_AR.FldCaption %></td>
		<td<%= HomeSection.Caption_AR.CellAttributes %>>
<div<%= HomeSection.Caption_AR.ViewAttributes %>><%= HomeSection.Caption_AR.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If HomeSection.Caption_EN.Visible Then ' Caption_EN %>
	<tr id="r_Caption_EN"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Caption_EN.FldCaption %></td>
		<td<%= HomeSection.Caption_EN.CellAttributes %>>
<div<%= HomeSection.Caption_EN.ViewAttributes %>><%= HomeSection.Caption_EN.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If HomeSection.Description_AR.Visible Then ' Description_AR %>
	<tr id="r_Description_AR"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Description_AR.FldCaption %></td>
		<td<%= HomeSection.Description_AR.CellAttributes %>>
<div<%= HomeSection.Description_AR.ViewAttributes %>><%= HomeSection.Description_AR.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If HomeSection.Description_EN.Visible Then ' Description_EN %>
	<tr id="r_Description_EN"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Description_EN.FldCaption %></td>
		<td<%= HomeSection.Description_EN.CellAttributes %>>
<div<%= HomeSection.Description_EN.ViewAttributes %>><%= HomeSection.Description_EN.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If HomeSection.LinkAR.Visible Then ' LinkAR %>
	<tr id="r_LinkAR"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.LinkAR.FldCaption %></td>
		<td<%= HomeSection.LinkAR.CellAttributes %>>
<div<%= HomeSection.LinkAR.ViewAttributes %>><%= HomeSection.LinkAR.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If HomeSection.LinkEN.Visible Then ' LinkEN %>
	<tr id="r_LinkEN"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.LinkEN.FldCaption %></td>
		<td<%= HomeSection.LinkEN.CellAttributes %>>
<div<%= HomeSection.LinkEN.ViewAttributes %>><%= HomeSection.LinkEN.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If HomeSection.BootStrapIcon.Visible Then ' BootStrapIcon %>
	<tr id="r_BootStrapIcon"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.BootStrapIcon.FldCaption %></td>
		<td<%= HomeSection.BootStrapIcon.CellAttributes %>>
<div<%= HomeSection.BootStrapIcon.ViewAttributes %>><%= HomeSection.BootStrapIcon.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If HomeSection.Sort_AR.Visible Then ' Sort_AR %>
	<tr id="r_Sort_AR"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Sort_AR.FldCaption %></td>
		<td<%= HomeSection.Sort_AR.CellAttributes %>>
<div<%= HomeSection.Sort_AR.ViewAttributes %>><%= HomeSection.Sort_AR.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If HomeSection.Sort_EN.Visible Then ' Sort_EN %>
	<tr id="r_Sort_EN"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Sort_EN.FldCaption %></td>
		<td<%= HomeSection.Sort_EN.CellAttributes %>>
<div<%= HomeSection.Sort_EN.ViewAttributes %>><%= HomeSection.Sort_EN.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If HomeSection.Show_AR.Visible Then ' Show_AR %>
	<tr id="r_Show_AR"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Show_AR.FldCaption %></td>
		<td<%= HomeSection.Show_AR.CellAttributes %>>
<% If Convert.ToString(HomeSection.Show_AR.CurrentValue) = "1" Then ' Show_AR %>
<input type="checkbox" value="<%= HomeSection.Show_AR.ViewValue %>" checked onclick="this.form.reset();" disabled="disabled" />
<% Else %>
<input type="checkbox" value="<%= HomeSection.Show_AR.ViewValue %>" onclick="this.form.reset();" disabled="disabled" />
<% End If %></td>
	</tr>
<% End If %>
<% If HomeSection.Show_EN.Visible Then ' Show_EN %>
	<tr id="r_Show_EN"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Show_EN.FldCaption %></td>
		<td<%= HomeSection.Show_EN.CellAttributes %>>
<% If Convert.ToString(HomeSection.Show_EN.CurrentValue) = "1" Then ' Show_EN %>
<input type="checkbox" value="<%= HomeSection.Show_EN.ViewValue %>" checked onclick="this.form.reset();" disabled="disabled" />
<% Else %>
<input type="checkbox" value="<%= HomeSection.Show_EN.ViewValue %>" onclick="this.form.reset();" disabled="disabled" />
<% End If %></td>
	</tr>
<% End If %>
<% If HomeSection.Special_AR.Visible Then ' Special_AR %>
	<tr id="r_Special_AR"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Special_AR.FldCaption %></td>
		<td<%= HomeSection.Special_AR.CellAttributes %>>
<% If Convert.ToString(HomeSection.Special_AR.CurrentValue) = "1" Then ' Special_AR %>
<input type="checkbox" value="<%= HomeSection.Special_AR.ViewValue %>" checked onclick="this.form.reset();" disabled="disabled" />
<% Else %>
<input type="checkbox" value="<%= HomeSection.Special_AR.ViewValue %>" onclick="this.form.reset();" disabled="disabled" />
<% End If %></td>
	</tr>
<% End If %>
<% If HomeSection.Special_EN.Visible Then ' Special_EN %>
	<tr id="r_Special_EN"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Special_EN.FldCaption %></td>
		<td<%= HomeSection.Special_EN.CellAttributes %>>
<% If Convert.ToString(HomeSection.Special_EN.CurrentValue) = "1" Then ' Special_EN %>
<input type="checkbox" value="<%= HomeSection.Special_EN.ViewValue %>" checked onclick="this.form.reset();" disabled="disabled" />
<% Else %>
<input type="checkbox" value="<%= HomeSection.Special_EN.ViewValue %>" onclick="this.form.reset();" disabled="disabled" />
<% End If %></td>
	</tr>
<% End If %>
<% If HomeSection.UserID_Add.Visible Then ' UserID_Add %>
	<tr id="r_UserID_Add"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.UserID_Add.FldCaption %></td>
		<td<%= HomeSection.UserID_Add.CellAttributes %>>
<div<%= HomeSection.UserID_Add.ViewAttributes %>><%= HomeSection.UserID_Add.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If HomeSection.Date_Add.Visible Then ' Date_Add %>
	<tr id="r_Date_Add"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Date_Add.FldCaption %></td>
		<td<%= HomeSection.Date_Add.CellAttributes %>>
<div<%= HomeSection.Date_Add.ViewAttributes %>><%= HomeSection.Date_Add.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If HomeSection.UserID_Edit.Visible Then ' UserID_Edit %>
	<tr id="r_UserID_Edit"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.UserID_Edit.FldCaption %></td>
		<td<%= HomeSection.UserID_Edit.CellAttributes %>>
<div<%= HomeSection.UserID_Edit.ViewAttributes %>><%= HomeSection.UserID_Edit.ViewValue %></div>
</td>
	</tr>
<% End If %>
<% If HomeSection.Date_Edit.Visible Then ' Date_Edit %>
	<tr id="r_Date_Edit"<%= HomeSection.RowAttributes %>>
		<td class="ewTableHeader"><%= HomeSection.Date_Edit.FldCaption %></td>
		<td<%= HomeSection.Date_Edit.CellAttributes %>>
<div<%= HomeSection.Date_Edit.ViewAttributes %>><%= HomeSection.Date_Edit.ViewValue %></div>
</td>
	</tr>
<% End If %>
</table>
</div>
</td></tr></table>
<p />
<% HomeSection_view.ShowPageFooter() %>
<% If ew_Empty(HomeSection.Export) Then %>
<script language="JavaScript" type="text/javascript">
<!--
// Write your table-specific startup script here
// document.write("page loaded");
//-->
</script>
<% End If %>

</asp:content>
