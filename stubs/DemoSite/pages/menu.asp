<!-- Stand-in for the demo web site's menu page. -->
<html><body>
<a id="aDemo1" href="demo1_frameset.asp" target="main">Customers</a><br>
<a id="aDemoJavaScriptConfirmDialog" href="JavaScriptConfirmDialog.asp" target="main">Confirm dialog</a><br>
<a id="aDownLoadFileDemo" href="DownLoadFileDemo.asp" target="main">Download a file</a><br>
<a id="aMapDemo" href="mapdemo.asp" target="main">Image map</a><br>
<a id="aHowToReadATableContent" href="HowToReadATableContent.asp" target="main">Read a table</a><br>
<a id="aDemoExecuteJavaScript" href="aDemoExecuteJavaScript.asp" target="main">Run JavaScript</a><br>
<a id="aHowToUpLoadAFile" href="UpLoadDemo.asp" target="main">Upload a file</a><br>
<a id="aInchCentimeterDemo" href="InchMeter.htm" target="main">Inches and centimetres</a><br>
<a id="aUniCodeDemo" href="UniCodeDemo.asp" target="main">Unicode</a><br>
<a id="aPickerColorDemo" href="ColorPickerDemo.asp" target="main">Colour picker</a>
</body></html>
