<%@ Page Language="vb" CodeFile="CompanyRequestRegeisteradd.aspx.vb" Inherits="CompanyRequestRegeisteradd" CodePage="65001"  MasterPageFile="masterpage.master" %>
<asp:Content ID="Content1" ContentPlaceHolderID="Content" Runat="Server">
<script type="text/javascript">
var CompanyRequestRegeister_add = new ew_Form("CompanyRequestRegeister_add");

// Validate form
function CompanyRequestRegeister_add_Validate(fobj) {
	if (fobj == null) fobj = CompanyRequestRegeister_add;
	var infix;	
	if (fobj.a_confirm && fobj.a_confirm.value == "F")
		return true;		
	var elm, aelm, felm, focused = null;
	var form = fobj;
	infix = "";
		elm = fobj.elements["x" + infix + "_CompanyName"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(CompanyRequestRegeister.CompanyName.FldCaption) %>");
		elm = fobj.elements["x" + infix + "_CompanyMail"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(CompanyRequestRegeister.CompanyMail.FldCaption) %>");
		elm = fobj.elements["x" + infix + "_CompanyMail"];
		if (elm && elm.type != "hidden" && !ew_CheckEmail(elm.value)) // skip hidden field
			return ew_OnError(this, elm, "<%= ew_JsEncode2(CompanyRequestRegeister.CompanyMail.FldErrMsg) %>");
		elm = fobj.elements["x" + infix + "_CompanyPhone"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(CompanyRequestRegeister.CompanyPhone.FldCaption) %>");
		elm = fobj.elements["x" + infix + "_CompnyAddress"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(CompanyRequestRegeister.CompnyAddress.FldCaption) %>");
		elm = fobj.elements["x" + infix + "_CompanyPassword"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(CompanyRequestRegeister.CompanyPassword.FldCaption) %>");
		elm = fobj.elements["x" + infix + "_RegisterDate"];
		if (elm && !ew_HasValue(elm))
			return ew_OnError(this, elm, ewLanguage.Phrase("EnterRequiredField") + " - <%= ew_JsEncode2(CompanyRequestRegeister.RegisterDate.FldCaption) %>");
		elm = fobj.elements["x" + infix + "_RegisterDate"];
		if (elm && elm.type != "hidden" && !ew_CheckEuroDate(elm.value)) // skip hidden field
			return ew_OnError(this, elm, "<%= ew_JsEncode2(CompanyRequestRegeister.RegisterDate.FldErrMsg) %>");

		// Call Form Custom Validate event
		if (!this.Form_CustomValidate(fobj))
				return false;
	return true;
}
// Form_CustomValidate event
CompanyRequestRegeister_add.Form_CustomValidate =
 function(fobj) { // DO NOT CHANGE THIS LINE!

 	// Your custom validation code here, return false if invalid. 
 	return true;
 }
<% If EW_CLIENT_VALIDATE Then %>
CompanyRequestRegeister_add.ValidateRequired = true; // uses JavaScript validation
<% Else %>
CompanyRequestRegeister_add.ValidateRequired = false; // no JavaScript validation
<% End If %>
</script>
<p class="aspnetmaker"><%= Language.Phrase("Add")%>&nbsp;<%= Language.Phrase("TblTypeTABLE")%><%= CompanyRequestRegeister.TableCaption %></p>
<p class="aspnetmaker"><a href="<%= CompanyRequestRegeister.ReturnUrl %>"><%= Language.Phrase("GoBack")%></a></p>
<%
CompanyRequestRegeister_add.ShowPageHeader()
CompanyRequestRegeister_add.ShowMessage()
%>
<form enctype="multipart/form-data" action="CompanyRequestRegeisteradd.aspx" method="post" name="CompanyRequestRegeister_add" id="CompanyRequestRegeister_add" onsubmit="return CompanyRequestRegeister_add_Validate(this);">
<div>
<input type="hidden" name="a_add" id="a_add" value="A" />
<table cellspacing="0" class="ewGrid"><tr><td>
<table id="tbl_CompanyRequestRegeisteradd" cellspacing="0" class="ewTable ewTableSeparate">
<%
If CompanyRequestRegeister.CompanyName.Visible Then ' CompanyName
%>
	<tr id="r_CompanyName"<%= CompanyRequestRegeister.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyRequestRegeister.CompanyName.FldCaption %><%= Language.Phrase("FieldRequiredIndicator")%></td>
		<td<%= CompanyRequestRegeister.CompanyName.CellAttributes %>><span id="el_CompanyName">
<input type="text" name="x_CompanyName" id="x_CompanyName" size="80" value="<%= CompanyRequestRegeister.CompanyName.EditValue %>"<%= CompanyRequestRegeister.CompanyName.EditAttributes %> />
</span><%= CompanyRequestRegeister.CompanyName.CustomMsg %></td>
	</tr>
<%
End If
If CompanyRequestRegeister.CompanyMail.Visible Then ' CompanyMail
%>
	<tr id="r_CompanyMail"<%= CompanyRequestRegeister.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyRequestRegeister.CompanyMail.FldCaption %><%= Language.Phrase("FieldRequiredIndicator")%></td>
		<td<%= CompanyRequestRegeister.CompanyMail.CellAttributes %>><span id="el_CompanyMail">
<input type="text" name="x_CompanyMail" id="x_CompanyMail" size="80" value="<%= CompanyRequestRegeister.CompanyMail.EditValue %>"<%= CompanyRequestRegeister.CompanyMail.EditAttributes %> />
</span><%= CompanyRequestRegeister.CompanyMail.CustomMsg %></td>
	</tr>
<%
End If
If CompanyRequestRegeister.CompanyPhone.Visible Then ' CompanyPhone
%>
	<tr id="r_CompanyPhone"<%= CompanyRequestRegeister.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyRequestRegeister.CompanyPhone.FldCaption %><%= Language.Phrase("FieldRequiredIndicator")%></td>
		<td<%= CompanyRequestRegeister.CompanyPhone.CellAttributes %>><span id="el_CompanyPhone">
<input type="text" name="x_CompanyPhone" id="x_CompanyPhone" size="80" maxlength="50" value="<%= CompanyRequestRegeister.CompanyPhone.EditValue %>"<%= CompanyRequestRegeister.CompanyPhone.EditAttributes %> />
</span><%= CompanyRequestRegeister.CompanyPhone.CustomMsg %></td>
	</tr>
<%
End If
If CompanyRequestRegeister.CompnyAddress.Visible Then ' CompnyAddress
%>
	<tr id="r_CompnyAddress"<%= CompanyRequestRegeister.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyRequestRegeister.CompnyAddress.FldCaption %><%= Language.Phrase("FieldRequiredIndicator")%></td>
		<td<%= CompanyRequestRegeister.CompnyAddress.CellAttributes %>><span id="el_CompnyAddress">
<input type="text" name="x_CompnyAddress" id="x_CompnyAddress" size="80" value="<%= CompanyRequestRegeister.CompnyAddress.EditValue %>"<%= CompanyRequestRegeister.CompnyAddress.EditAttributes %> />
</span><%= CompanyRequestRegeister.CompnyAddress.CustomMsg %></td>
	</tr>
<%
End If
If CompanyRequestRegeister.CompanyPassword.Visible Then ' CompanyPassword
%>
	<tr id="r_CompanyPassword"<%= CompanyRequestRegeister.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyRequestRegeister.CompanyPassword.FldCaption %><%= Language.Phrase("FieldRequiredIndicator")%></td>
		<td<%= CompanyRequestRegeister.CompanyPassword.CellAttributes %>><span id="el_CompanyPassword">
<input type="password" name="x_CompanyPassword" id="x_CompanyPassword" size="0"<%= CompanyRequestRegeister.CompanyPassword.EditAttributes %> />
</span><%= CompanyRequestRegeister.CompanyPassword.CustomMsg %></td>
	</tr>
<%
End If
If CompanyRequestRegeister.IsConfirmed.Visible Then ' IsConfirmed
%>
	<tr id="r_IsConfirmed"<%= CompanyRequestRegeister.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyRequestRegeister.IsConfirmed.FldCaption %></td>
		<td<%= CompanyRequestRegeister.IsConfirmed.CellAttributes %>><span id="el_IsConfirmed">
<% 
	If ew_SameStr(CompanyRequestRegeister.IsConfirmed.CurrentValue, "1") Then
	   selwrk = " checked=""checked"""
	Else
	   selwrk = ""
	End If 
%>
<input type="checkbox" name="x_IsConfirmed" id="x_IsConfirmed" value="1"<%= selwrk %><%= CompanyRequestRegeister.IsConfirmed.EditAttributes %> />
</span><%= CompanyRequestRegeister.IsConfirmed.CustomMsg %></td>
	</tr>
<%
End If
If CompanyRequestRegeister.RegisterDate.Visible Then ' RegisterDate
%>
	<tr id="r_RegisterDate"<%= CompanyRequestRegeister.RowAttributes %>>
		<td class="ewTableHeader"><%= CompanyRequestRegeister.RegisterDate.FldCaption %><%= Language.Phrase("FieldRequiredIndicator")%></td>
		<td<%= CompanyRequestRegeister.RegisterDate.CellAttributes %>><span id="el_RegisterDate">
<input type="text" name="x_RegisterDate" id="x_RegisterDate" value="<%= CompanyRequestRegeister.RegisterDate.EditValue %>"<%= CompanyRequestRegeister.RegisterDate.EditAttributes %> />
&nbsp;<img src="aspximages/calendar.png" id="cal_x_RegisterDate" name="cal_x_RegisterDate" alt="<%= Language.Phrase("PickDate") %>" title="<%= Language.Phrase("PickDate") %>" style="cursor:pointer;cursor:hand;" />
<script type="text/javascript">
Calendar.setup({
	inputField: "x_RegisterDate", // input field id
	ifFormat: "%d/%m/%Y", // date format
	button: "cal_x_RegisterDate" // button id
});
</script>
</span><%= CompanyRequestRegeister.RegisterDate.CustomMsg %></td>
	</tr>
<%
End If
%>
</table>
</div>
</td></tr></table>
<p />
<input type="submit" name="btnAction" id="btnAction" value="<%= ew_BtnCaption(Language.Phrase("AddBtn")) %>" />
</form>
<%
CompanyRequestRegeister_add.ShowPageFooter()
%>
<script language="JavaScript" type="text/javascript">
<!--
// Write your table-specific startup script here
// document.write("page loaded");
//-->
</script>
</asp:Content>
