<!-- Stand-in for the demo web site's upload page. -->
<html><body><form method="post" enctype="multipart/form-data" action="ToFileSystem.asp">
<input type="file" id="FileUpLoadTextBox" name="FileUpLoadTextBox"> <input type="submit" id="UpLoadFileSys" value="Upload">
</form></body></html>
