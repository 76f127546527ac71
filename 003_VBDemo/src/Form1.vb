Imports TelreTia.net.Library
Imports System.Threading
Imports mshtml

Partial Public Class Form1

#Region " HTMLForm SetUp "
    ''' <summary>
    ''' Page is shared by every test in the class, so this SlowMode value applies to all of them.
    ''' </summary>
    <SetUp()> Sub Setup()
        Page.TRACE("*** SetUp ***")
        Page.Options.SlowMode = 100
    End Sub

#End Region

#Region " SetUps "
#End Region

#Region " TearDown "

    <TearDown()> Sub TearDown()
        Page.TRACE("*** TearDown ***")
    End Sub

#End Region

#Region " TearDowns "
#End Region

#Region " Tests "

    <Test("The test demonstrates how to verify that " & vbCrLf & _
            "  - LastName, FirstName fields are required and verify that the right error message is displayed<br>  " & _
            "- The dialog detects invalid email and handle the error message displayed with a JavaScript alert() dialog<br>  " & _
            "- Create the customer and verify the confirmation page." & _
            "<br>")> _
    Public Sub DialogsDemo()
        ' Passed is set only as the last step of each test. Any exception or early exit leaves it
        ' unset when Dispose runs.
        Dim Test As Test

        Try
            Test = New Test(Language.VBNET2003, Me)


            ' The tick count makes the last name unique on each run, for example "Doe123456". The
            ' lookup below searches by this name, so a fixed value could match an older customer.
            Dim LastName As String = "Doe" & Environment.TickCount.ToString
            Dim CustomerID As String
            Dim LookupCustomerDialog As HTMLForm

            Page.URL = DemoURL
            Page.WaitForPage("default.asp")

            Page.Control("aDemo1", "menu").Click()
            Page.WaitForPage("demo1_frameset.asp")

            Page.Control("aAddCustomer", "demo1_menu").Click()

            Page.WaitForPage("demo1_addcustomerdialog.asp")

            ' Create a customer
            Page.Control("butOK", "demo1_main").Click(True)

            ' With every field empty, the last name error is expected first. The first name error
            ' only follows once a last name is filled in.
            Test.ASSERT(Page.Control("UserMessage", "demo1_main"), _
              "1001-Last Name cannot be blank.")

            Page.Control("_LastName", "demo1_main").Text = LastName

            Page.Control("butOK", "demo1_main").Click(True)

            Test.ASSERT(Page.Control("UserMessage", "demo1_main"), _
                "1001-First Name cannot be blank.")

            Page.Control("_FirstName", "demo1_main").Text = "Robert"

            ' The address has no "@", which should raise a script alert instead of the in-page
            ' message.
            Page.Control("_EMail", "demo1_main").Text = "bademail.com"
            Page.Control("butOK", "demo1_main").Click()

            ' Handle the server javascript() error message
            Page.AlertBox.Control("OK").Click()
            Test.ASSERT(Page.AlertBox.Text = "1000-Invalid email", "Verify the alert() error message")
            ' A valid address replaces the bad one before the final submit.
            Page.Control("_EMail", "demo1_main").Text = "rsmith123@mail.com"

            Page.Control("_MiddleName", "demo1_main").Text = "A"
            Page.Control("_Address", "demo1_main").Text = "11 Main st"
            Page.Control("_CustomerType", "demo1_main", "TypeB").Checked = True
            Page.Control("_TaxExempt", "demo1_main").Checked = True
            Page.Control("_Country", "demo1_main").Value = "US"
            Page.Control("_City", "demo1_main").Text = "Maldin"
            Page.Control("_Zip", "demo1_main").Text = "02176"
            Page.Control("_State", "demo1_main").Text = "MA"

            ' Submit the dialog to create a customer
            Page.Control("butOK", "demo1_main").Click()

            Page.WaitForPage("MsgBox.asp")

            ' Getting the Customer ID created
            CustomerID = Page.Control("CustomerID", "demo1_main").Value

            Page.TRACE(String.Format("Customer Id:{0}", CustomerID))

            ' Close the confirmation dialog and return to the home page
            Page.Control("OK", "demo1_main").Click()
            Page.WaitForPage("demo1_home.asp")

            Page.Control("aDemo1", "menu").Click()
            Page.WaitForPage("demo1_frameset.asp")

            ' Looking for the customer created
            Page.Control("aEditCustomer", "demo1_menu").Click()

            ' The lookup dialog opens as a separate popup window. Its controls are reached through
            ' LookupCustomerDialog without a frame name, not through Page.
            LookupCustomerDialog = Page.WaitForPopUpWindow("demo1_lookupcustomerdialog.asp", "NewPage1")

            LookupCustomerDialog.Control("_ClientID").Text = LastName
            LookupCustomerDialog.Control("OKButton").Click()
            ' Verify the information of confirmation page
            Page.WaitForPage("demo1_CustomerFound.asp")

            Test.ASSERT(Page.Control("CustomerName", "demo1_main"), LastName)

            Test.ASSERT(Page.Control("CustomerID", "demo1_main"), CustomerID)

            ' Coming back to home. It should detect the Ok button view a JavaScript onClick() event
            Page.Control("OKButton", "demo1_main").Click()
            Page.WaitForPage("demo1_home.asp")

            Test.Passed = True
        Finally
            Test.Dispose()
        End Try
    End Sub

    <Test("The test demonstrates how to handle a JavaScript confirm() dialog.")> _
    Public Sub JavaScriptAlertDemo()
        Dim Test As Test

        Try
            Test = New Test(Language.VBNET2003, Me)

            ' An unsupported culture only shows a message here; the test still runs the OK path.
            If Page.Options.IsCultureSupported = False Then
                Page.ToolBox.MsgBox(Page.Options.CultureNotSupportedMessageForTest(Test.Name))
            End If

            Page.URL = DemoURL

            Page.WaitForPage("default.asp")

            Page.Control("aDemoJavaScriptConfirmDialog", "menu").Click()

            Page.WaitForPage("JavaScriptConfirmDialog.asp")

            ' The 'OK' of the MsgBox is handle and tested
            Page.Control("butClose", "main").Click()
            Page.ConfirmBox.Control("OK").Click()

            Page.WaitForPage("home.asp")

            ' The confirm text is checked after the OK click, on the page that follows.
            Test.ASSERT(Page.ConfirmBox.Text = "Close the dialog ?", _
                        "Verify the text of the confirm() javascript box")

            ' The Cancel path runs only in supported cultures. Cancel keeps the dialog page open,
            ' while OK leads to home.asp.
            If Page.Options.IsCultureSupported Then
                Page.Control("aDemoJavaScriptConfirmDialog", "menu").Click()

                Page.WaitForPage("JavaScriptConfirmDialog.asp")

                ' The 'Cancel' of the MsgBox is handle and tested
                Page.Control("butClose", "main").Click()
                Page.ConfirmBox.Control("Cancel").Click()

                Page.WaitForPage("JavaScriptConfirmDialog.asp")
            End If

            Test.Passed = True
        Finally
            Test.Dispose()
        End Try
    End Sub

    <Test("The test demonstrates how to" & vbTab & "- Create and read a CSV file." & vbTab & "- How to generate HTML on the fly")> _
    Public Sub CSVFileDemo()
        Dim Test As Test

        Try
            Test = New Test(Language.VBNET2003, Me)

            Page.URL = DemoURL

            Page.WaitForPage("default.asp")

            ' Clearing the document lets writeln build the page from scratch.
            Page.HtmlDocument2.clear()

            ' Create the CSV File
            Dim CSVFile As New CSVCreator(Environment.GetEnvironmentVariable("TEMP") + "\csv.csv")

            ' Add Columns
            CSVFile.AddColumns(New String(1) {"LastName", "FirstName"})

            ' Add Rows
            CSVFile.AddDatas(New String(1) {"Doe", "John"})
            CSVFile.AddDatas(New String(1) {"Smith", "Robert"})
            CSVFile.AddDatas(New String(1) {"Taylor", "Fredrick"})

            CSVFile.Save()

            ' Read the CSV File
            Dim DataFile As DataSet = Page.ToolBox.LoadCSVFile(CSVFile.FileName)

            Dim FirstName, LastName As String
            Dim RowIndex As Integer

            For RowIndex = 0 To DataFile.Tables(0).Rows.Count - 1
                ' These column names must match those given to AddColumns above.
                LastName = DataFile.Tables(0).Rows(RowIndex).Item("LastName").ToString()
                FirstName = DataFile.Tables(0).Rows(RowIndex).Item("FirstName").ToString()

                ' The three rows give three Person blocks, each followed by the saved-file note.
                Page.HtmlDocument2.writeln("<b>Person</b><br>")
                Page.HtmlDocument2.writeln("<li>" & LastName & "<br>")
                Page.HtmlDocument2.writeln("<li>" & FirstName & "<br><br>")

                ' Or Save the HTML Page
                Page.HtmlDocument2.writeln(String.Format("<br>This HTML text has been save in the file {0}<br>", TmpFileNameDemo))

            Next RowIndex

            ' Only the body HTML written by the loop is saved.
            Page.ToolBox.LogFile(TmpFileNameDemo, Page.HtmlDocument2.body.innerHTML)

            Test.Passed = True

        Finally
            Test.Dispose()
        End Try
    End Sub

    <Test("The test demonstrates how to Rigth Click on a link and execute a Save As.")> _
    Public Sub FileDownLoadDemo()
        Dim Test As Test
        Dim FileName As String

        Try
            Test = New Test(Language.VBNET2003, Me)

            ' An unsupported culture exits before any step, so Passed is never set.
            If Page.Options.IsCultureSupported() = False Then
                Page.ToolBox.MsgBox(Page.Options.CultureNotSupportedTestCannotBeExecutedMessage(Test.Name))
                Exit Sub
            End If

            Page.URL = DemoURL

            Page.WaitForPage("default.asp")

            Page.Control("aDownLoadFileDemo", "menu").Click()
            Page.WaitForPage("DownLoadFileDemo.asp")

            FileName = Environment.GetEnvironmentVariable("TEMP") + "\TelreTia.net.Demo.CsvFile.CSV"
            ' Deleting the file first means File.Exists below can only succeed for a file written
            ' by this run's download.
            Page.ToolBox.DeleteFile(FileName)

            ' To click on the link to cause a popup window to appear 
            ' we must use the right click on a link that is a File to be download
            Page.Control("aDownLoadFile", "main").RightClick()


            ' The letter sent depends on the thread culture: "U" for de-DE, es-ES and fr-FR, "A"
            ' for every other culture.
            Select Case Thread.CurrentThread.CurrentCulture.Name.ToLower()
                Case "de-de", "es-es", "fr-fr"
                    Page.SendKeys("U", 2)
                Case Else
                    Page.SendKeys("A", 2)
            End Select

            ' Work around the fact that Recording breaks the SendKeys(), it is recorded as-is.
            ' Find the Text box to get a valid reference from the Dialog Box
            ' Because the dialog box is based on the thread [culture] in effect we used the tag
            ' name instead of the link title.
            Page.SaveAsDialog.Submit(FileName)

            Page.WaitForFile(FileName)

            Test.ASSERT(System.IO.File.Exists(FileName), _
                     String.Format("Download file '{0}'", FileName))

            ' Takecare of the Windows Popup that appears when the download is completed
            If Page.DownLoadCompleteDialog.Exists() Then
                Page.DownLoadCompleteDialog.Close()
            End If

            Test.Passed = True

        Finally
            Test.Dispose()
        End Try
    End Sub

    <Test("The test demonstrates how to click on HTML <AREA> control from a HTML <MAP> control.")> _
    Public Sub MAPDemo()
        Dim Test As Test

        Try
            Test = New Test(Language.VBNET2003, Me)

            Page.URL = DemoURL

            Page.WaitForPage("default.asp")

            Page.Control("aMapDemo", "menu").Click()

            Page.WaitForPage("mapdemo.asp")


            ' Click on the map by Search on the ID of this map control
            ' Then by search on the ID of the <AREA>. 
            Page.Control("MyMap", "main").Item("LeftTop").Click()
            ' Each area click navigates to mapdemo2.asp. GoBack and a wait for mapdemo.asp must
            ' come before the next click.
            Page.WaitForPage("mapdemo2.asp")

            Test.ASSERT( _
                  Page.Control("txtResult", "main").Text = "LeftTop", _
                  "Checking map area clicked:" & Page.Control("txtResult", "main").Text)
            Page.GoBack()

            Page.WaitForPage("mapdemo.asp")
            Page.Control("MyMap", "main").Item("RightTop").Click()
            Page.WaitForPage("mapdemo2.asp")

            Test.ASSERT( _
                       Page.Control("txtResult", "main").Text = "RightTop", _
                  "Checking map area clicked:" & Page.Control("txtResult", "main").Text)

            Page.GoBack()
            Page.WaitForPage("mapdemo.asp")

            ' This following second way to click on an <AREA> control is faster. It is the reason why we recommand to put an ID for each <AREA> control.
            ' Click on the map by Search directlty on the ID of the <AREA> without specifying the parent <MAP> 
            Page.ControlOfType("LeftBottom", "htmlareaelementclass", "main").Click()

            Page.WaitForPage("mapdemo2.asp")

            Test.ASSERT(Page.Control("txtResult", "main"), "LeftBottom")

            Page.GoBack()

            Page.WaitForPage("MapDemo.asp")

            Page.ControlOfType("RightBottom", "htmlareaelementclass", "main").Click()
            Page.WaitForPage("mapdemo2.asp")

            Test.ASSERT(Page.Control("txtResult", "main"), "RightBottom")

            Page.GoBack()

            Page.WaitForPage("MapDemo.asp")

            Test.Passed = True

        Finally
            Test.Dispose()
        End Try
    End Sub

    <Test("The test demonstrates how to read the content of a HTML <TABLE>. This test aslo demonstrate how to use regular expression with the method Page.WaitForPage()")> _
    Public Sub TableContentDemo()
        Dim Test As Test

        Try
            Test = New Test(Language.VBNET2003, Me)

            Page.URL = DemoURL

            Page.WaitForPage("re:^http.*\/demo\/default.asp$")

            Page.Control("aHowToReadATableContent", "menu").Click()

            Page.WaitForPage("HowToReadATableContent.asp")

            Dim Table As IHTMLTable = CType(Page.Control("MyTable", "main").HTMLElement, IHTMLTable)

            Test.TRACE(String.Format("The table has {0} row(s).", Table.rows.length))

            ' Explore each rows of the table
            Dim it As Integer
            For it = 0 To Table.rows.length() - 1

                Dim row As IHTMLTableRow = Table.rows.item(it, it)

                ' Explore each column of a row
                Dim i As Integer
                For i = 0 To row.cells.length - 1

                    Dim cell As IHTMLTableCell = row.cells.item(i, i)

                    ' IHTMLTableCell does not expose innerText, so it is read through GetProperty.
                    Test.TRACE(Page.ToolBox.GetProperty(cell, "innerText").ToString())
                Next i
            Next it

            Test.Passed = True
        Finally
            Test.Dispose()
        End Try
    End Sub

    <Test("This test demonstrates how to call a JavaScript function part of an HTML page from C# or VB.NET program.")> _
    Public Sub HowToCallAJavaScriptFunctionDemo()
        Dim Test As Test

        Try
            Test = New Test(Language.VBNET2003, Me)

            Page.URL = DemoURL

            Page.WaitForPage("default.asp")

            Page.Control("aDemoExecuteJavaScript", "menu").Click()

            Page.WaitForPage("aDemoExecuteJavaScript.asp")

            Dim Total, ii As Integer
            For ii = 1 To 5
                Total += ii
                ' The asserts expect TextBoxOutPut to hold the sum of every value passed so far.
                ' For example, after the third call it is 1+2+3 = 6.
                Dim JavaScript As String = String.Format("HelloJavaScript({0})", ii)

                ' Calling a JavaScript function defined in the HTML page
                Page.ExecScript("main", JavaScript)

                ' Verify the result of the function
                Test.ASSERT(Page.Control("TextBoxOutPut", "main"), Total.ToString())

                ' Leave a demo the time to appreciate
                Page.Wait(0.5)

            Next ii

            Test.Passed = True
        Finally
            Test.Dispose()
        End Try
    End Sub

    <Test("This test demonstrates how to make an Http POST call")> _
    Public Sub HowToMakeAnHttpPostCall()
        Dim Test As Test

        Try
            Test = New Test(Language.VBNET2003, Me)


            Dim Data As New System.Collections.Specialized.NameValueCollection()

            Data.Clear()
            Data.Add("_CreationDate", DateTime.Now.ToString("yyyy-MM-dd"))
            Data.Add("_Owner", "1.2.3.4")
            Data.Add("_FirstName", "John")
            ' The hour and millisecond vary the last name between posts, for example "Doe-14-237".
            Data.Add("_LastName", String.Format("Doe-{0}-{1}", DateTime.Now.Hour, DateTime.Now.Millisecond.ToString()))
            Data.Add("_MiddleName", "AL")
            Data.Add("_Address", "200 State street")
            Data.Add("_City", "Boston")
            Data.Add("_Zip", "02174")
            Data.Add("_State", "MA")
            Data.Add("_CustomerType", "TypeB")
            Data.Add("_Country", "US")
            ' Cannot be a dummy name here beause, two firstname, lastname cannot be the same
            Data.Add("_EMail", "tester@webtest.example")
            Data.Add("_Taxed", "true")
            Data.Add("_UnTaxed", "false")

            Page.Post(DemoPostURL, Data)

            ' Only ".asp" is given here, so any .asp page reached after the post satisfies the
            ' wait.
            Page.WaitForPage(".asp")

            Test.Passed = True

        Finally
            Test.Dispose()
        End Try
    End Sub

    <Test("This test demonstrates how to automate a file download.")> _
    Public Sub UpLoadDemoTest()
        Dim Test As Test


        Try
            Test = New Test(Language.VBNET2003, Me)

            If Page.Options.IsCultureSupported = False Then
                Page.ToolBox.MsgBox(Page.Options.CultureNotSupportedTestCannotBeExecutedMessage(Test.Name))
                Exit Sub
            End If

            Page.URL = DemoURL

            Page.WaitForPage("default.asp")


            Page.Control("aHowToUpLoadAFile", "menu").Click()

            Page.WaitForPage("UpLoadDemo.asp")

            Dim FileName As String = Environment.GetEnvironmentVariable("TEMP") + "\UpLoad.txt"
            ' The file must exist with content before it is submitted through the open dialog.
            Page.ToolBox.CreateFile(FileName, "Hello")

            Page.Control("FileUpLoadTextBox", "main").Click()

            Page.OpenFileDialog.Submit(FileName)

            Page.Wait(1.0)

            Page.Control("UpLoadFileSys", "main").Click()
            ' WaitForPage to the ToFileSystem.asp page where the app application will let us know if downloading
            Page.WaitForPage("ToFileSystem.asp")

            Test.Passed = True
        Finally
            Test.Dispose()
        End Try
    End Sub

    <Test("Inch centimeter conversion demo")> _
    Public Sub InchCentimeterConversionDemo()
        Dim TEST As Test

        Try
            TEST = New Test(Language.VBNET2003, Me)


            ' This page is loaded directly rather than inside the frameset, so its controls are
            ' addressed without a frame name.
            Page.URL = DemoURLPath + "InchMeter.htm"

            Page.WaitForPage("InchMeter.htm")

            ' With ToInches, the entry is in centimetres: 1 / 2.54 = 0.39, shown as 0.4.
            Page.Control("EntryTextBox").Text = "1"
            Page.Control("ConvertInchOrCentimeter", "", "ToInches").Checked = True

            Page.Control("butConvert").Click(True)

            ' Verify ResultTextBox to see if the app did the conversion properly
            TEST.ASSERT(Page.Control("ResultTextBox"), "0.4")

            Page.Control("butReset").Click(True)

            TEST.ASSERT(Page.Control("EntryTextBox"), "")
            TEST.ASSERT(Page.Control("ResultTextBox"), "")

            Page.Control("EntryTextBox").Text = "1"
            Page.Control("ConvertInchOrCentimeter", "", "ToCentimers").Checked = True

            Page.Control("butConvert").Click(True)

            ' With ToCentimers, the entry is in inches: 1 * 2.54 = 2.54, shown as 2.5.
            TEST.ASSERT(Page.Control("ResultTextBox"), "2.5")

            TEST.Passed = True
        Finally
            TEST.Dispose()
        End Try
    End Sub

    <Test("Inch centimeter conversion data driven demo." & _
            "This test demonstrates" & _
            "how to download and save a CSV file, then read the CSV file as a Dataset to test a UI.")> _
    Public Sub InchCentimeterConversionDataDrivenDemo()
        Dim TEST As Test

        Try
            TEST = New Test(Language.VBNET2003, Me)

            Dim Data As DataSet
            Dim Row As DataRow
            Dim CSVContent, Centimeter, Inch, FileName As String

            Select Case Thread.CurrentThread.CurrentCulture.Name.ToLower()
                Case "de-de", "es-es", "fr-fr"
                    ' Download the CSV File content from the server using a HTTP Get 
                    CSVContent = Page.ToolBox.HTTPGet(String.Format(DemoURLPath + "CentimetersToInches.fr-fr.csv", Thread.CurrentThread.CurrentCulture.Name.ToLower()))

                Case Else
                    ' Download the CSV File content from the server using a HTTP Get 
                    CSVContent = Page.ToolBox.HTTPGet(DemoURLPath + "CentimetersToInches.csv")

            End Select


            ' Save the content to a file
            FileName = Environment.GetEnvironmentVariable("TEMP") + "\InchCentimeterConversionDataDrivenDemo.csv"
            Page.ToolBox.CreateFile(FileName, CSVContent)

            ' Load the the CSV file to a DataSet object
            Data = Page.ToolBox.LoadCSVFile(FileName)

            Page.URL = DemoURL
            Page.WaitForPage("default.asp")

            Page.Control("aInchCentimeterDemo", "menu").Click()
            Page.WaitForPage("InchMeter.htm")

            ' ToInches is set once, before the loop. Every row converts the Centimeter column and
            ' compares the result with the Inch column, so the CSV must have both columns.
            Page.Control("ConvertInchOrCentimeter", "main", "ToInches").Checked = True

            ' Explore the DataSet Table rows
            For Each Row In Data.Tables(0).Rows

                Centimeter = Row("Centimeter").ToString()
                Inch = Row("Inch").ToString()

                Page.Control("EntryTextBox", "main").Text = Centimeter
                Page.Control("butConvert", "main").Click(True)

                TEST.ASSERT(Page.Control("ResultTextBox", "main"), Inch)
            Next

            TEST.Passed = True
        Finally
            TEST.Dispose()
        End Try
    End Sub

    <Test("This test demonstrates how to handle multi byte web site.")> _
        Public Sub MultiByteWebSiteDemo()
        Dim TEST As Test

        Try
            TEST = New Test(Language.VBNET2003, Me)

            ' A unicode capable site may be slow to respond under certain conditions.

            Page.ToolBox.Stack.Push(Page.Options.DownLoadTimeOut)
            Page.Options.DownLoadTimeOut = 120 ' 2 Minutes

            Try

                Page.URL = DemoURL
                Page.WaitForPage("demo")

                Page.Control("aUniCodeDemo", "menu").Click()
                Page.WaitForPage("UniCodeDemo.asp")


                ' Japanese, Spanish, French and Hebrew, to test the fact that TelreTia.net.Library handles unicode characters  

                Page.Control("日本語", "main").Click(True)
                TEST.ASSERT(Page.Control("Language", "main"), "日本語")

                Page.Control("Español", "main").Click(True)
                TEST.ASSERT(Page.Control("Language", "main"), "Español")

                Page.Control("Français", "main").Click(True)
                TEST.ASSERT(Page.Control("Language", "main"), "Français")

                Page.Control("עברית", "main").Click(True)
                TEST.ASSERT(Page.Control("Language", "main"), "עברית")

                Page.Control("ListBoxLanguage", "main").Value = "Español"
                TEST.ASSERT(Page.Control("Language", "main"), "Español")

                Page.Control("ListBoxLanguage", "main").Value = "日本語"
                TEST.ASSERT(Page.Control("Language", "main"), "日本語")

                Page.Control("ListBoxLanguage", "main").Value = "Français"
                TEST.ASSERT(Page.Control("Language", "main"), "Français")

                Page.Control("ListBoxLanguage", "main").Value = "עברית"
                TEST.ASSERT(Page.Control("Language", "main"), "עברית")

                Page.Control("日本語", "main").Click(True)
                ' Passed is set inside the inner Try, before the timeout is restored, and again
                ' after it.
                TEST.Passed = True
            Finally
                Page.Options.DownLoadTimeOut = CInt(Page.ToolBox.Stack.Pop())
            End Try

            TEST.Passed = True

        Finally
            TEST.Dispose()

        End Try
    End Sub

    <Test("Picker Color Dialog Test")> _
        Public Sub PickerColorDemo()
        Dim TEST As Test

        Try
            TEST = New Test(Language.VBNET2003, Me)

            Page.URL = DemoURL

            Page.WaitForPage("webtest.example/demo/")

            Page.Control("aPickerColorDemo", "menu").Click()
            Page.WaitForPage("ColorPickerDemo.asp")

            Page.Control("butOpenChildPickerColor", "main").Click()


            Dim PickerColor As HTMLForm = Page.WaitForPopUpWindow("ColorPicker.asp", "ColorPicker")
            ' Place the dialog box at the top right screen
            PickerColor.Left = Me.Left + Me.Width
            ' The popup is placed just right of the main form and 100 pixels above the bottom
            ' edge. For example, a 1024-pixel-high screen and a 300-pixel popup give Top = 624.
            PickerColor.Top = Screen.PrimaryScreen.Bounds.Height - PickerColor.Height - 100


            PickerColor.Control("tdname_0").Click(True)

            ' To leave time to appreciate the result
            PickerColor.Wait(1)

            ' The cell is clicked in the popup window, but the result is read from backgroundcolor
            ' on the main page.
            TEST.ASSERT(Page.Control("backgroundcolor", "main"), "#990033")

            ' To leave time to appreciate the result
            PickerColor.Wait(1)

            PickerColor.Control("tdname_11").Click(True)

            ' To leave time to appreciate the result
            PickerColor.Wait(1)

            TEST.ASSERT(Page.Control("backgroundcolor", "main"), "#FF99CC")

            ' To leave time to appreciate the result
            PickerColor.Wait(1)

            PickerColor.Control("tdname_204").Click(True)

            ' To leave time to appreciate the result
            PickerColor.Wait(1)

            TEST.ASSERT(Page.Control("backgroundcolor", "main"), "#990000")

            ' To leave time to appreciate the result
            PickerColor.Wait(1)

            PickerColor.Control("tdname_215").Click(True)

            ' To leave time to appreciate the result
            PickerColor.Wait(1)

            TEST.ASSERT(Page.Control("backgroundcolor", "main"), "#000000")

            ' To leave time to appreciate the result
            PickerColor.Wait(1)

            PickerColor.Control("ButCloseWindow").Click(True)

            TEST.Passed = True
        Finally
            TEST.Dispose()
        End Try
    End Sub

#End Region

#Region " My Generalized Variables "
    ReadOnly Property TmpFileNameDemo() As String
        Get
            ' The file sits in the folder named by the TEMP environment variable.
            Return Environment.GetEnvironmentVariable("TEMP") + "\Tmp_File_Demo.Csv"
        End Get
    End Property

#End Region

#Region " My Generalized Methods "

    ReadOnly Property DemoURLPath() As String
        Get
            ' Every demo URL derives from this path: localhost in development, the public host
            ' otherwise.
            If Page.Options.IsDevelopment() Then
                Return "http://localhost/webtest.example/demo/"
            Else
                Return "http://www.webtest.example/demo/"
            End If
        End Get
    End Property

    ReadOnly Property DemoURL() As String
        Get
            Return DemoURLPath + "default.asp"
        End Get
    End Property

    ReadOnly Property DemoPostURL() As String
        Get
            Return DemoURLPath + "PostOutPut.asp"
        End Get
    End Property
#End Region

End Class
