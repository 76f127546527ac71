<!-- Stand-in for the demo web site's customer demo frameset. -->
<html><frameset rows="60,*"><frame name="demo1_menu" src="demo1_menu.asp"><frame name="demo1_main" src="demo1_home.asp"></frameset></html>
