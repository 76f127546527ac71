<!-- Stand-in for the demo web site's download page. -->
<html><body><a id="aDownLoadFile" href="CentimetersToInches.csv">CentimetersToInches.csv</a></body></html>
