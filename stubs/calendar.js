// Stand-in for the date picker that the pages set up with Calendar.setup({ inputField, ifFormat,
// button }): a click on the button shows the days of a month; a click on a day writes that date
// into the field in ifFormat (%d, %m and %Y).
var Calendar = {
	setup: function(opts) {
		var button = document.getElementById(opts.button);
		button.onclick = function() { Calendar.show(opts, button); };
	},
	format: function(d, fmt) {
		var two = function(n) { return (n < 10 ? "0" : "") + n; };
		return fmt.replace("%d", two(d.getDate())).replace("%m", two(d.getMonth() + 1)).replace("%Y", d.getFullYear());
	},
	show: function(opts, button, month) {
		var old = document.getElementById("calendar_popup");
		if (old) old.parentNode.removeChild(old);
		month = month || new Date();
		var first = new Date(month.getFullYear(), month.getMonth(), 1);
		var div = document.createElement("div");
		div.id = "calendar_popup";
		div.style.cssText = "position:absolute;background:#fff;border:1px solid #999;padding:4px;z-index:100";
		var html = "<a href='#' data-month='-1'>&lt;</a> " + Calendar.format(first, "%m/%Y") + " <a href='#' data-month='1'>&gt;</a><table><tr>";
		for (var i = 0; i < first.getDay(); i++) html += "<td></td>";
		for (var d = 1; d <= new Date(month.getFullYear(), month.getMonth() + 1, 0).getDate(); d++) {
			html += "<td><a href='#' data-day='" + d + "'>" + d + "</a></td>";
			if ((first.getDay() + d) % 7 == 0) html += "</tr><tr>";
		}
		div.innerHTML = html + "</tr></table>";
		div.onclick = function(e) {
			var t = e.target;
			e.preventDefault();
			if (t.getAttribute("data-month"))
				Calendar.show(opts, button, new Date(month.getFullYear(), month.getMonth() + Number(t.getAttribute("data-month")), 1));
			else if (t.getAttribute("data-day")) {
				document.getElementById(opts.inputField).value = Calendar.format(new Date(month.getFullYear(), month.getMonth(), Number(t.getAttribute("data-day"))), opts.ifFormat);
				div.parentNode.removeChild(div);
			}
		};
		button.parentNode.insertBefore(div, button.nextSibling);
	}
};
