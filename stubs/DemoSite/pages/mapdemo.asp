<!-- Stand-in for the demo web site's image map page. -->
<html><body><img src="data:image/gif;base64,R0lGODlhAQABAAAAACH5BAEAAAAALAAAAAABAAEAAAICRAEAOw==" width="200" height="200" border="1" usemap="#MyMap" alt="map">
<map name="MyMap" id="MyMap">
<area id="LeftTop" shape="rect" coords="0,0,100,100" href="mapdemo2.asp?area=LeftTop">
<area id="RightTop" shape="rect" coords="100,0,200,100" href="mapdemo2.asp?area=RightTop">
<area id="LeftBottom" shape="rect" coords="0,100,100,200" href="mapdemo2.asp?area=LeftBottom">
<area id="RightBottom" shape="rect" coords="100,100,200,200" href="mapdemo2.asp?area=RightBottom">
</map></body></html>
