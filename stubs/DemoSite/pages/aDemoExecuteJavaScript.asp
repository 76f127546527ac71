<!-- Stand-in for the demo web site's run-JavaScript page. -->
<html><body><input id="TextBoxOutPut" value="0">
<script>
function HelloJavaScript(n)
{
	var t = document.getElementById('TextBoxOutPut');
	t.value = Number(t.value) + n;
}
</script></body></html>
