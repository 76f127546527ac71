<!-- Stand-in for the demo web site's start page. -->
<html><frameset cols="220,*"><frame name="menu" src="menu.asp"><frame name="main" src="home.asp"></frameset></html>
