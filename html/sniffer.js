// What the browser can do, for picpage.js.
var is_player = (typeof HTMLMediaElement != "undefined");
