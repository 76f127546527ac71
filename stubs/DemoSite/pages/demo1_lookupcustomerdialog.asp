<!-- Stand-in for the demo web site's customer lookup dialog. -->
<html><body><form method="post" action="demo1_CustomerFound.asp" target="demo1_main">
Last name: <input id="_ClientID" name="_ClientID"> <input type="submit" id="OKButton" value="OK">
</form></body></html>
