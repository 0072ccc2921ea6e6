// Client script of the admin pages: form objects and validation, grid rows, sorting, row
// highlight and the rich-text editors.

var _width_multiplier = 16, _height_multiplier = 20; // pixels a column and a row of a text area
var ew_DHTMLEditors = [];

// Run a function when the page has loaded
function ew_OnLoad(fn) {
	if (document.readyState == "loading")
		document.addEventListener("DOMContentLoaded", fn);
	else
		fn();
}

// Phrases that the master page hands to the scripts
function ew_Language(phrases) {
	this.Phrase = function(id) { return phrases[id] || id; };
}

// A form object: its page's <id>_Validate function checks the form with this object as "this"
function ew_Form(id) {
	var f = this;
	this.ID = id;
	this.ValidateRequired = true;
	this.Form_CustomValidate = function(fobj) { return true; };
	this.Validate = function(form) {
		var validate = window[id + "_Validate"];
		return !f.ValidateRequired || !validate || validate.call(f, form);
	};
	ew_OnLoad(function() {
		var form = document.getElementById(id);
		if (form && form.tagName == "FORM")
			form.onsubmit = function() { ew_UpdateEditors(); return f.Validate(form); };
	});
}

function ew_GetForm(id) {
	return document.getElementById(id);
}

// Check the form of a grid, then post it
function ew_SubmitForm(fobj, form) {
	ew_UpdateEditors();
	if (fobj.Validate(form))
		form.submit();
	return false;
}

// Whether a field has a value: a text, a chosen option or a ticked box
function ew_HasValue(elm) {
	if (elm.type == "checkbox" || elm.type == "radio")
		return elm.checked;
	if (elm.length && !elm.tagName) {
		for (var i = 0; i < elm.length; i++)
			if (elm[i].checked) return true;
		return false;
	}
	return String(elm.value).replace(/^\s+|\s+$/g, "") != "";
}

// Tell the user what is wrong and go to the field
function ew_OnError(form, elm, msg) {
	alert(msg);
	if (elm.focus) elm.focus();
	if (elm.select) elm.select();
	return false;
}

function ew_CheckEmail(value) {
	return value == "" || /^[\w.%+-]+@[\w.-]+\.[A-Za-z]{2,}$/.test(value);
}

// A date in dd/mm/yyyy
function ew_CheckEuroDate(value) {
	if (value == "") return true;
	var m = /^(\d{1,2})\/(\d{1,2})\/(\d{4})$/.exec(value);
	if (!m) return false;
	var d = new Date(Number(m[3]), Number(m[2]) - 1, Number(m[1]));
	return d.getFullYear() == Number(m[3]) && d.getMonth() == Number(m[2]) - 1 && d.getDate() == Number(m[1]);
}

// Go to a column header's sort URL
function ew_Sort(e, url, type) {
	window.location = url;
}

// Add a row to a grid: a copy of the template row, numbered as the next row
function ew_AddGridRow(el) {
	var tpl = document.querySelector("tr.ewTemplate");
	var form = tpl.closest("form");
	var n = Number(form.elements["key_count"].value) + 1;
	var row = document.createElement("tr");
	row.innerHTML = tpl.innerHTML.replace(/\$rowindex\$/g, n);
	for (var i = 0; i < tpl.attributes.length; i++)
		row.setAttribute(tpl.attributes[i].name, tpl.attributes[i].value.replace(/\$rowindex\$/g, n));
	row.id = tpl.id.replace(/^r0_/, "r" + n + "_");
	row.className = row.className.replace(/\s*ewTemplate/, "");
	tpl.parentNode.insertBefore(row, tpl);
	form.elements["key_count"].value = n;
	var scripts = row.getElementsByTagName("script");
	for (var i = 0; i < scripts.length; i++)
		eval(scripts[i].text.replace(/<!--|-->/g, ""));
	ew_CreateEditors();
	return false;
}

// Row highlight
function ew_MouseOver(e, row) {
	row.classList.add("ewTableHighlightRow");
}

function ew_MouseOut(e, row) {
	row.classList.remove("ewTableHighlightRow");
}

function ew_Click(e, row) {
	row.classList.toggle("ewTableSelectRow");
}

// A rich-text editor that create() makes in place of its text area
function ew_DHTMLEditor(name, create) {
	this.name = name;
	this.create = create;
	this.active = false;
}

// Create the editors of the page, but not those of the template row
function ew_CreateEditors() {
	if (typeof CKEDITOR != "undefined") CKEDITOR.config.versionCheck = false;
	for (var i = 0; i < ew_DHTMLEditors.length; i++) {
		var ed = ew_DHTMLEditors[i];
		if (!ed.active && ed.name.indexOf("$rowindex$") < 0 && document.getElementById(ed.name))
			ed.create();
	}
}

// Copy each editor's text back into its text area
function ew_UpdateEditors() {
	if (typeof CKEDITOR == "undefined") return;
	for (var i = 0; i < ew_DHTMLEditors.length; i++) {
		var inst = CKEDITOR.instances[ew_DHTMLEditors[i].name];
		if (ew_DHTMLEditors[i].active && inst) inst.updateElement();
	}
}

ew_OnLoad(ew_CreateEditors);

// A text area that shows its text without letting it change
function ew_ReadOnlyTextArea(id, width, height) {
	var el = document.getElementById(id);
	el.readOnly = true;
	el.style.width = width + "px";
	el.style.height = height + "px";
}
