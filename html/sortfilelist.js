// Sorts the rows of the list of files by one of their attributes (id, category, filetype, date,
// location, filetitle); a second click on the same column reverses the order.
var sortedBy = "id";
var sortedUp = true;

function sortFiles(attr) {
	var body = document.getElementById("filelist").tBodies[0];
	var rows = [];
	for (var i = 0; i < body.rows.length; i++) rows.push(body.rows[i]);
	sortedUp = (attr == sortedBy) ? !sortedUp : true;
	sortedBy = attr;
	rows.sort(function (a, b) {
		var x = a.getAttribute(attr), y = b.getAttribute(attr);
		if (attr == "id") { x = Number(x); y = Number(y); }
		var r = (x < y) ? -1 : (x > y) ? 1 : 0;
		return sortedUp ? r : -r;
	});
	for (var j = 0; j < rows.length; j++) body.appendChild(rows[j]);
}
