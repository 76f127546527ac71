<!-- Stand-in for the demo web site's confirm() dialog page. -->
<html><body><button id="butClose" onclick="if (confirm('Close the dialog ?')) location.href = 'home.asp';">Close</button></body></html>
