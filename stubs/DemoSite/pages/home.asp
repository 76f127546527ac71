<!-- Stand-in for the demo web site's home page. -->
<html><body><h1>Demo site</h1><p>Pick a demo from the menu.</p></body></html>
