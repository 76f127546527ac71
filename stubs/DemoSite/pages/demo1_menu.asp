<!-- Stand-in for the demo web site's customer demo menu. -->
<html><body>
<a id="aAddCustomer" href="demo1_addcustomerdialog.asp" target="demo1_main">Add a customer</a>
<a id="aEditCustomer" href="demo1_lookupcustomerdialog.asp" target="NewPage1" rel="opener">Find a customer</a>
</body></html>
