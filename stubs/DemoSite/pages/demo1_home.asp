<!-- Stand-in for the demo web site's customer demo home page. -->
<html><body><p>Add or find a customer.</p></body></html>
