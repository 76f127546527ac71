<!-- Stand-in for the demo web site's table page. -->
<html><body><table id="MyTable" border="1">
<tr><td>Name</td><td>City</td></tr>
<tr><td>Smith</td><td>Boston</td></tr>
<tr><td>Jones</td><td>Denver</td></tr>
</table></body></html>
