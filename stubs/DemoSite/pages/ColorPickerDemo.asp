<!-- Stand-in for the demo web site's colour picker demo page. -->
<html><body>Colour: <input id="backgroundcolor">
<button id="butOpenChildPickerColor" onclick="window.open('ColorPicker.asp', 'ColorPicker', 'width=420,height=420')">Pick</button>
</body></html>
