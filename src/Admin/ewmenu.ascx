<%@ Control Language="VB" %>
<ul class="ewMenu">
<li><a href="LogUserslist.aspx">LogUsers</a></li>
<li><a href="Company_AboutDictionarylist.aspx">Company_AboutDictionary</a></li>
<li><a href="ApplicationServicesadd.aspx">ApplicationServices</a></li>
<li><a href="CompanyRequestRegeisteradd.aspx">CompanyRequestRegeister</a></li>
</ul>
