// Points out the people of a file's page: the arrow at a person's X and Y, or the box of a
// person while the mouse is over the name (or kept shown by a click); in a clip, the frame.
var lockedId = null;

function showArrow(x, y) {
	var arrow = document.getElementById("arrowLayer");
	arrow.style.left = x + "px";
	arrow.style.top = y + "px";
	arrow.style.visibility = "visible";
}

function hideArrow() {
	document.getElementById("arrowLayer").style.visibility = "hidden";
}

function showBox(id, blnShow) {
	var box = document.getElementById("R" + id);
	if (box != null) box.style.visibility = blnShow ? "visible" : "hidden";
}

function overName(cell, id) {
	cell.style.borderColor = "blue";
	showBox(id, true);
	var frame = document.getElementById("Frame_" + id);
	var player = document.getElementById("Player");
	if (frame != null && player != null && is_player) player.currentTime = frame.value;
}

function outofName(cell, id) {
	if (lockedId == id) return;
	cell.style.borderColor = "#FFFFCC";
	showBox(id, false);
}

function lockPointer(id) {
	var old = lockedId;
	lockedId = (old == id) ? null : id;
	if (old != null) showBox(old, false);
	showBox(id, lockedId != null);
}
