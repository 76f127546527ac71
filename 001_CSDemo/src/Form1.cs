using System;
using System.Drawing;
using System.Collections;
using System.Data;
using System.Windows.Forms;
using Microsoft.Win32;
using TelreTia.net.Library;
using mshtml;

namespace CS_Demo
{
	/// <summary>
	/// Summary description for Form1.
	/// </summary>
	public class Form1 : TelreTia.net.Library.HTMLForm
	{
		private System.Windows.Forms.MainMenu mainMenu1;
		/// <summary>
		/// Required designer variable.
		/// </summary>
   		private System.ComponentModel.Container components = null;

		public Form1()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Managed components are released only on an explicit Dispose, not from the finalizer
			// path, and the base class is always called.
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.mainMenu1 = new System.Windows.Forms.MainMenu();
			this.SuspendLayout();
			// 
			// statusBar
			// 
			this.statusBar.Location = new System.Drawing.Point(0, 461);
			this.statusBar.Name = "statusBar";
			this.statusBar.Size = new System.Drawing.Size(752, 24);
			// 
			// Form1
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(752, 485);
			this.Location = new System.Drawing.Point(0, 0);
			this.Menu = this.mainMenu1;
			this.Name = "Form1";
			this.Text = "Demos";
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		static void Main() 
		{
			// The engine must be running before the form exists and stays up while Application.Run
			// pumps messages. Stop runs only after the form closes.
			Engine.Start();
			Application.Run(new Form1());
			Engine.Stop();
		}

		//
		// Demo code
		//
		// These routines demonstrate the capabilities of TelreTia.net Engine.
		//
		// In order to run these demo you application must use TelreTia.net.Library.dll.
		//

			#region Demo Code

		string TmpFileNameDemo
		{	get { return Environment.GetEnvironmentVariable("TEMP") + @"\Tmp_File_Demo.Csv";}}

        ///
		///	<summary>
		///         Override abstract SetUp.
		///		Virtual HTMLForm function.
		///		Function executed before every test.
		/// </summary>
		///
		/// <remarks>
		///	</remarks>
		///
		///<seealso cref="TelreTia.net.Library.HTMLForm.SetUp" />
		///	
		[SetUp]
		public void SetUp()
		{
			Page.TRACE("*** SetUp ***");
			// This applies before every test, because SetUp runs ahead of each one.
			Page.Options.SlowMode = 100;
		}
        ///
		///	<summary>
		///         Override abstract TearDown.
		///		Virtual HTMLForm function.
		///		Function executed after every test.
		/// </summary>
		///
		/// <remarks>
		///	</remarks>
		///
		///<seealso cref="TelreTia.net.Library.HTMLForm.TearDown" />
		///	
		[TearDown]
		public void TearDown()
		{
			Page.TRACE("*** TearDown ***");
		}
        
        ///
		///	<summary>
		///         DialogsDemo
		/// </summary>
		///
		/// <remarks>
		///          The test demonstrates how to verify that
		///          - LastName, FirstName fields are required and verify that the right error message is displayed
		///          - The dialog detects invalid email and handle the error message displayed with a JavaScript alert() dialog
		///          - Create the customer and verify the confirmation page
		///	</remarks>
		///
		[Test(@"
        The test demonstrates how to verify that
        - LastName, FirstName fields are required and verify that the right error message is displayed
        - The dialog detects invalid email and handle the error message displayed with a JavaScript alert() dialog
        - Create the customer and verify the confirmation page")
        ]
		public void DialogsDemo()
		{
			using (Test test=new Test(Language.NUnit, this))
			{
				// TickCount makes the last name differ between runs, so the lookup later in this
				// test finds this customer and not one left over from an earlier run.
				string LastName = "Doe" + Environment.TickCount ;
				string CustomerID="";

                // Launch the URL
				Page.URL = DemoURL;
				Page.WaitForPage("default.asp");

				// Goto the "Modal dialog" demo
                Page.Control("aDemo1","menu").Click();
				Page.WaitForPage("demo1_frameset.asp");

				// launch the New customer dialog
				Page.Control("aAddCustomer","demo1_menu").Click();
				Page.WaitForPage("demo1_addcustomerdialog.asp");	

				// Click ok and automate error message and resolution
				Page.Control("butOK", "demo1_main").Click(true); // The true argument means the function will wait until the next page is loaded (this is not the case here so it timeout)

				// The test should be able to detect that the right message
				// incase the back-end wasn't fast enough to display the customer saved page
				// which is very unlikely
				test.ASSERT(Page.Control("UserMessage", "demo1_main"), "1001-Last Name cannot be blank.");

				Page.Control("_LastName", "demo1_main").Text = LastName; // Update the content of the control _LastName
				Page.Control("butOK", "demo1_main").Click(true);		 // Resubmit the page

				// The test should be able to detect that the right message
				// incase the back-end wasn't fast enough to display the customer saved page
				// which is very unlikely
				test.ASSERT(Page.Control("UserMessage", "demo1_main"), "1001-First Name cannot be blank.");

				// Update the content of the control _FirstName
				Page.Control("_FirstName", "demo1_main").Text = "Robert"; 

				// Detect invalid email error
				//
				Page.Control("_EMail", "demo1_main").Text = "bademail.com"; 
				Page.Control("butOK", "demo1_main").Click(); 

				// Automate the alert dialog, click the OK button to continue the test
				Page.AlertBox.Control("OK").Click();

				// veridy the text content of the alert box
				test.ASSERT((Page.AlertBox.Text=="1000-Invalid email"),"Verify the alert() error message"); 

				Page.Control("_EMail", "demo1_main").Text = "robert.tester@mail.example"; 
				Page.Control("_MiddleName", "demo1_main").Text = "A"; 
				Page.Control("_Address", "demo1_main").Text = "11 Main st"; 
				// The third argument picks the radio button with this value from the _CustomerType
				// group.
				Page.Control("_CustomerType", "demo1_main", "TypeB").Checked=true;
				Page.Control("_TaxExempt", "demo1_main").Checked=true; 
				//
				// Select from list by Value	
				Page.Control("_Country", "demo1_main").Value="US";		
				Page.Control("_City", "demo1_main").Text = "Maldin"; 
				Page.Control("_Zip", "demo1_main").Text = "02176";
				Page.Control("_State", "demo1_main").Text = "MA";
				Page.Control("butOK", "demo1_main").Click();

				// Confirms the save went through before the CustomerID field is read.
				Page.WaitForPage("MsgBox.asp"); // check that the page we requeste to load has been loaded

				// Get CustomerID
				CustomerID = Page.Control("CustomerID","demo1_main").Value;
				Page.TRACE(String.Format("Customer Id:{0}",CustomerID));

				// Close the confirmation page, Goes back to the home page
				Page.Control("OK", "demo1_main").Click();
				Page.WaitForPage("demo1_home.asp");

				// Edit Customer demo
				Page.Control("aDemo1","menu").Click();
				Page.WaitForPage("demo1_frameset.asp");
				
				// Open the Edit customer dialog
				// The dialog is opened in a new window
				Page.Control("aEditCustomer","demo1_menu").Click();
			
				// switch to the a new child window
				HTMLForm childForm = Page.WaitForPopUpWindow("demo1_lookupcustomerdialog.asp","NewPage1");
				// The lookup dialog searches by the last name created above, not by CustomerID.
				// This is why that name must be unique.
				childForm.Control("_ClientID").Text  = LastName; // Set _ClientID content to the value it was created with
				childForm.Control("OKButton").Click(); 

				Page.WaitForPage("demo1_CustomerFound.asp");
				// Both checks tie the found record to the one created in this run: the same name
				// and the ID read from the confirmation page.
				test.ASSERT(Page.Control("CustomerName","demo1_main"),LastName); // Let's check the last Name of that new customer
				test.ASSERT(Page.Control("CustomerID","demo1_main"),CustomerID); // Let's check the Id of that new customer
				Page.Control("OKButton","demo1_main").Click();
				Page.WaitForPage("demo1_home.asp");				

				test.Passed = true;
			}

		}
		
		///
		///	<summary>
		///         JavaScriptAlertDemo  
		/// </summary>
		///
		/// <remarks>
		///          The test demonstrates how to handle a JavaScript confirm() dialog.            
		///          
		///	</remarks>
		///
		[Test(@"
        The test demonstrates how to handle a JavaScript confirm() dialog.            
        ")
        ]
		public void JavaScriptAlertDemo()
		{
			using (Test test=new Test(Language.NUnit, this))
			{				
                //ASSERT the excution of the test if executed in a unsupported culture
				if (!Page.Options.IsCultureSupported()) { Page.ToolBox.MsgBox(Page.Options.CultureNotSupportedMessageForTest(test.Name)); }
                
				Page.URL = DemoURL;
				Page.WaitForPage("default.asp");

				// Open the Demo Javascript confirm() dialog
				Page.Control("aDemoJavaScriptConfirmDialog","menu").Click();
				Page.WaitForPage("JavaScriptConfirmDialog.asp");	

				// A Javascript confirm is going to be diplayed
				// handle the confirm, click the 'OK' button and continue to next page
				Page.Control("butClose","main").Click();
				// The confirm box has to be answered before the next page can load. Its text stays
				// readable afterwards for the assertion below.
				Page.ConfirmBox.Control("OK").Click();

				// page to be loaded has been loaded, the test does not fail
				Page.WaitForPage("home.asp");


				// Let's validate the content of the confirm() box
				test.ASSERT((Page.ConfirmBox.Text=="Close the dialog ?"),"Verify the text of the confirm() javascript box");  
                

				
				//
				// Handle the ALERT and click Cancel
				//
                
                if (Page.Options.IsCultureSupported())
                { 
				    Page.Control("aDemoJavaScriptConfirmDialog","menu").Click();
				    Page.WaitForPage("JavaScriptConfirmDialog.asp");	

				    Page.Control("butClose","main").Click();
				    // Cancel keeps the dialog open, so the wait is for the same page and not
				    // home.asp.
				    Page.ConfirmBox.Control("Cancel").Click();

				    // page to be loaded has been loaded, the test does not fail
				    Page.WaitForPage("JavaScriptConfirmDialog.asp");
                }

				test.Passed = true; /// Will automatcally raise a failure exception if not set to True

			}
		}
        
		///
		///	<summary>
		///         CSVFileDemo
		/// </summary>
		///
		/// <remarks>
		///          The test demonstrates how to 
        ///              - Create and read a CSV file.
        ///              - How to generate HTML on the fly
		///	</remarks>
		///
        [Test(@"
        The test demonstrates how to 
            - Create and read a CSV file.
            - How to generate HTML on the fly
        ")
        ]
		public void CSVFileDemo()
		{

			using (Test test=new Test(Language.NUnit,this))
			{
				
				Page.URL = DemoURL;
				Page.WaitForPage("default.asp");
                // Empties the current document so the generated HTML below is the only content in
                // the body that is saved to the file.
                Page.HtmlDocument2.clear();

				// Write a Content File	
				CSVCreator csv = new CSVCreator(Environment.GetEnvironmentVariable("TEMP") + @"\csv.csv");

				// Columns must be added before rows, and the column names are the keys used to
				// read each row back below.
				csv.AddColumns(new string[]{"LastName","FirstName"});
				csv.AddDatas(new string[]{"Doe","John"});
				csv.AddDatas(new string[]{"Smith","Robert"});
				csv.AddDatas(new string[]{"Taylor","Fredrick"});

				// The file must be saved before LoadCSVFile reads it from disk.
				csv.Save();

				// Load Dataset
				DataSet ds = Page.ToolBox.LoadCSVFile(csv.FileName);
				// Parse the Dataset (a Dataset contian a collection of DataTable, each DataTable contains a collection of Row, the index of the Row is parsed with 'for')
				for( int i = 0; i < ds.Tables[0].Rows.Count; i++ )
				{		
					string LastName  = ds.Tables[0].Rows[i]["LastName"].ToString();
					string FirstName = ds.Tables[0].Rows[i]["FirstName"].ToString();
					Page.HtmlDocument2.writeln("<b>Person</b><br>");
					Page.HtmlDocument2.writeln("<li>" +  LastName + "<br>");
					Page.HtmlDocument2.writeln("<li>" +  FirstName + "<br><br>");
					// This line is written once per row, so with three rows the note appears three
					// times.
					Page.HtmlDocument2.writeln(String.Format("<br>This HTML text has been save in the file {0}<br>",TmpFileNameDemo));
				}
                
                // Save a the HTML page as a text file, the log file as the extention .HTML
                Page.ToolBox.LogFile(TmpFileNameDemo,Page.HtmlDocument2.body.innerHTML);

				test.Passed = true;
			}
		}


		///
		///	<summary>
		///         FileDownLoadDemo
		/// </summary>
		///
		/// <remarks>
		///     The test demonstrates how to Rigth Click on a link and execute a Save As.
		///	</remarks>
		///
        [Test(@"
		The test demonstrates how to Rigth Click on a link and execute a Save As.
		")
        ]
		public void FileDownLoadDemo()
		{

			using (Test test=new Test(Language.NUnit,this))
			{
                //
				// Detect if the Culture is supported
				//
				if (!Page.Options.IsCultureSupported()) 
				{
					Page.ToolBox.MsgBox(Page.Options.CultureNotSupportedTestCannotBeExecutedMessage(test.Name)); 
					// Leaves the test before the page is driven, because the menu keys below only
					// cover known cultures.
					return;
				}
				
				Page.URL = DemoURL;
				Page.WaitForPage("default.asp");

				// Open the demo 
				Page.Control("aDownLoadFileDemo","menu").Click();
				Page.WaitForPage("DownLoadFileDemo.asp");

				string FileName = Environment.GetEnvironmentVariable("TEMP") + @"\TelreTia.net.Demo.CsvFile.CSV";
				// The old copy is deleted first so that File.Exists below proves this run's
				// download, not a file left from before.
				Page.ToolBox.DeleteFile(FileName);

				Page.Control("aDownLoadFile","main").RightClick();
				
				// When right click on an HTML control, a menu apear composed of several chechBox,
				// it is possible to select what sub-menu items you want to click based on the language
				switch (System.Threading.Thread.CurrentThread.CurrentCulture.Name.ToLower())
				{
					case "fr-fr":
					case "es-es":
					case "de-de":
						Page.SendKeys(@"U",2);
						break;
					default :
						Page.SendKeys(@"A",2);
						break;
				}
				          
				// The Save As dialog opens only after the menu choice above. The file name must be
				// submitted before waiting on the file.
				Page.SaveAsDialog.Submit(FileName);
				Page.WaitForFile(FileName);
				test.ASSERT(System.IO.File.Exists(FileName),String.Format("Download file '{0}'",FileName)); 
				
				// The completion dialog may not show, depending on browser settings, so it is
				// closed only when present.
				if (Page.DownLoadCompleteDialog.Exists())
				{
					Page.DownLoadCompleteDialog.Close();
				}

				test.Passed = true;
			}
		}

        
		///
		///	<summary>
		///         MAPDemo
		/// </summary>
		///
		/// <remarks>
		///          The test demonstrates how to click on HTML <AREA> control from a HTML <MAP> control.
		///	</remarks>
		///
        [Test(@"
        The test demonstrates how to click on HTML <AREA> control from a HTML <MAP> control.
        ")
        ]
		public void MAPDemo()
		{

			using (Test test=new Test(Language.NUnit,this))
			{

				Page.URL = DemoURL;
				Page.WaitForPage("default.asp");

				Page.Control("aMapDemo","menu").Click();
				Page.WaitForPage("mapdemo.asp");
				//
				// Click on the Left Top
				//
				Page.Control("MyMap","main").Item("LeftTop").Click();
				Page.WaitForPage("mapdemo2.asp");
				test.ASSERT(Page.Control("txtResult","main").Text=="LeftTop","Checking map area clicked:" + Page.Control("txtResult","main").Text);
				Page.GoBack();
				Page.WaitForPage("mapdemo.asp");
				
				//
				// Click on the Right Top
				//
				Page.Control("MyMap","main").Item("RightTop").Click();
				Page.WaitForPage("mapdemo2.asp");
				test.ASSERT((Page.Control("txtResult","main").Text=="RightTop"),"Checking map area clicked:" +Page.Control("txtResult","main").Text); 
				Page.GoBack();
				Page.WaitForPage("mapdemo.asp");
				
				//
				// Click on the Left Bottom
				//
				Page.ControlOfType("LeftBottom","htmlareaelementclass","main").Click();
				Page.WaitForPage("mapdemo2.asp");
				test.ASSERT(Page.Control("txtResult","main"),"LeftBottom"); 
				Page.GoBack();
				Page.WaitForPage("MapDemo.asp");

				//
				// Click on the Right Bottom
				//
				Page.ControlOfType("RightBottom","htmlareaelementclass","main").Click();
				Page.WaitForPage("mapdemo2.asp");
				test.ASSERT(Page.Control("txtResult","main"),"RightBottom"); 
				Page.GoBack();
				Page.WaitForPage("MapDemo.asp");
				
				test.Passed = true;

			}
		}

        
		///
		///	<summary>
		///         TableContentDemo
		/// </summary>
		///
		/// <remarks>
		///         The test demonstrates how to read the content of a HTML <TABLE>.
		///         This test aslo demonstrate how to use regular expression with the method Page.WaitForPage()
		///         
		///	</remarks>
		///
        [Test(@"
        The test demonstrates how to read the content of a HTML <TABLE>.
        This test aslo demonstrate how to use regular expression with the method Page.WaitForPage()
        ")
        ]
		public void TableContentDemo()
		{
			using (Test test=new Test(Language.NUnit,this))
			{

				// In this demo regular expression is used to validate the 
				// path and the page to be displayed
				Page.URL = DemoURL;
				// The "re:" prefix switches WaitForPage to a regular expression. This one needs
				// the full URL to start with http and end in /demo/default.asp.
				Page.WaitForPage(@"re:^http.*\/demo\/default.asp$");
				
				Page.Control("aHowToReadATableContent","menu").Click();
				Page.WaitForPage(@"HowToReadATableContent.asp");
				
				IHTMLTable table;
				IHTMLTableRow row;
				IHTMLTableCell cell;
				
				// Retreive HTML element from the HTML <TABLE> tag, 
				// get the IHTMLElement of the table id "MyTable"; 
				// all the IHTMLelement of the HTML <TABLE> tags are accessible from 
				// IHTMLCollection map Page.HtmlDocument2.all. This is out of TelreTia.net Engine scape,
				// You must use MSHTML interfaces. h elp on MSDN ( http://msdn.microsoft.com/library/default.asp?url=/library/en-us/shdocvw/docobj_2akp.asp )
				// Get the IHTMLElement from Control object (HTML <TABLE> specified as a HTMLTableElementClass object, 
				// you must use the table HTML id to identify the HTML 'control', the id must be unique)
				table = (IHTMLTable)Page.Control("MyTable","main").HTMLElement;

				test.TRACE(String.Format("The table has {0} row(s).",table.rows.length));
	
				for (int r=0;r<table.rows.length;r++)
				{
					// MSHTML's item takes a name-or-index and an index. Passing r for both selects
					// row r by position, from 0 to rows.length - 1.
					row = (IHTMLTableRow)table.rows.item(r,r);
					for (int c=0;c<row.cells.length;c++)
					{
						// Picks cell c of the current row the same way. A row with no cells skips
						// the inner loop.
						cell = (IHTMLTableCell)row.cells.item(c,c);
						// TelreTia.net::Engine Property collection does not work with IHTMLTableCells
						// you must use generic method ToolBox.GetProperty()
						test.TRACE(Page.ToolBox.GetProperty(cell,"innerText").ToString());
					}
				}
				
				test.Passed = true;
			}
		}

        
		///
		///	<summary>
		///         HowToCallAJavaScriptFunctionDemo
		/// </summary>
		///
		/// <remarks>
		///         This test demonstrates how to call a JavaScript function part of an HTML page from C# or VB.NET program.
		///	</remarks>
		///
		[Test(@"
        This test demonstrates how to call a JavaScript function part of an HTML page from C# or VB.NET program.
        ")
        ]
		public void HowToCallAJavaScriptFunctionDemo()
		{
			using (Test test=new Test(Language.NUnit,this))
			{

				Page.URL = DemoURL;
				Page.WaitForPage("default.asp");

				Page.Control("aDemoExecuteJavaScript","menu").Click();
				Page.WaitForPage("aDemoExecuteJavaScript.asp");
				
				int num=0;
				
				// JavaScript function test
				//

				// Parse the numbers 1 to 4
				// each iteration, the num var is incemented and the JavaScript function HelloJavaScript is executed
				for (int i=1;i<5;i++)
				{
					// num is a running sum, not the loop index. After i = 1, 2, 3, 4 it holds 1,
					// 3, 6, 10, and the page output is expected to match it after each
					// HelloJavaScript(i) call.
					num = num + i;
					Page.ExecScript("main",string.Format("HelloJavaScript({0})",i));
					test.ASSERT(Page.Control("TextBoxOutPut","main"),num.ToString());
					Page.Wait(0.5);
				}
				test.Passed = true;
			}
		}
		
        
		///
		///	<summary>
		///         HowToMakeAnHttpPostCall
		/// </summary>
		///
		/// <remarks>
		///         This test demonstrates how to make an Http POST call
		///	</remarks>
		///
        [Test(@"
        This test demonstrates how to make an Http POST call
        ")
        ]
		public void HowToMakeAnHttpPostCall()
		{
			using (Test test=new Test(Language.NUnit,this))
			{
				// Post value pair
				System.Collections.Specialized.NameValueCollection vals = new System.Collections.Specialized.NameValueCollection();
				vals.Clear();

				// Load Value pair array to be posted to the web site
				vals.Add("_CreationDate", System.DateTime.Now.ToString("yyyy-MM-dd"));
				vals.Add("_Owner", "203.0.113.4");
				vals.Add("_FirstName", "John");
				// The hour and millisecond suffix keeps repeated posts from sending the same last
				// name, though values can repeat across days.
				vals.Add("_LastName", String.Format("Doe-{0}-{1}",System.DateTime.Now.Hour,System.DateTime.Now.Millisecond.ToString()));
				vals.Add("_MiddleName", "AL");
				vals.Add("_Address", "200 State street");
				vals.Add("_City", "Boston");
				vals.Add("_Zip", "02174");
				vals.Add("_State", "MA");
				vals.Add("_CustomerType", "TypeB");
				vals.Add("_Country", "US");
				vals.Add("_EMail", "john.doe@mail.example");
				vals.Add("_Taxed", "true");
				vals.Add("_UnTaxed", "false");
				
				// use  Page.Post() method to run an HTTP Post request
				Page.Post(DemoPostURL,vals);
				// Any .asp page counts as loaded here. The post's response page name is not
				// checked.
				Page.WaitForPage(".asp");

				test.Passed = true;
			}
		}
        

		///
		///	<summary>
		///         UpLoadDemoTest
		/// </summary>
		///
		/// <remarks>
		///         This test demonstrates how to automate a file upload.
		///	</remarks>
		///
		[Test(@"
        This test demonstrates how to automate a file download.
        ")
        ]
		public void UpLoadDemoTest()
		{
			using (Test test=new Test(Language.NUnit,this))
			{
                //
				// Detect if the Culture is supported
				//
				if (!Page.Options.IsCultureSupported()) { Page.ToolBox.MsgBox(Page.Options.CultureNotSupportedTestCannotBeExecutedMessage(test.Name)); return;}

				Page.URL = DemoURL;
				Page.WaitForPage("default.asp");

				Page.Control("aHowToUpLoadAFile","menu").Click();
				Page.WaitForPage("UpLoadDemo.asp");

				string fileName = Environment.GetEnvironmentVariable("TEMP") + @"\UpLoad.txt";				
				// The file is created fresh with known content before the dialog is given its
				// path.
				Page.ToolBox.CreateFile(fileName,"Hello");	
				//
				// The control FileUpLoadTextBox of HTML type 'File' is automated using OpenFileDialog
				//
				Page.Control("FileUpLoadTextBox","main").Click();
                // Submit the filename to the OpenFileDialog  
				Page.OpenFileDialog.Submit(fileName);
				// Gives the dialog time to close and the input to take the path before the form is
				// submitted.
				Page.Wait(1);

				Page.Control("UpLoadFileSys","main").Click();
				Page.WaitForPage("ToFileSystem.asp");
				                
				test.Passed = true; /// Will automatcally raise a failure exception if not set to True

			}
		}

        
		///
		///	<summary>
		///         InchCentimeterConversionDemo
		/// </summary>
		///
		/// <remarks>
		///      Inch -> Centmeter conversion
		///	</remarks>
		///
        [Test("Inch centimeter conversion demo")]
		public void InchCentimeterConversionDemo()
		{
			using (Test test=new Test(Language.NUnit,this))
			{

				Page.URL = DemoURLPath+"InchMeter.htm";
				Page.WaitForPage("InchMeter.htm");
								
				// One unit is entered. The expected results are 0.4 after converting to inches and
				// 2.5 after converting to centimetres.
				Page.Control("EntryTextBox").Text="1";
				// Transform to inches
				Page.Control("ConvertInchOrCentimeter","","ToInches").Checked=true;
				Page.Control("butConvert").Click(true);
				test.ASSERT(Page.Control("ResultTextBox"),"0.4");
				
				// Reset is checked to clear both boxes before the second conversion starts from
				// empty fields.
				Page.Control("butReset").Click(true);
				test.ASSERT(Page.Control("EntryTextBox"),"");
				test.ASSERT(Page.Control("ResultTextBox"),"");

				Page.Control("EntryTextBox").Text="1";
				// Transform cetimeter
				Page.Control("ConvertInchOrCentimeter","","ToCentimers").Checked=true;
				Page.Control("butConvert").Click(true);
				test.ASSERT(Page.Control("ResultTextBox"),"2.5");
				
				test.Passed=true;
			}
		}
        

		///
		///	<summary>
		///         InchCentimeterConversionDataDrivenDemo
		/// </summary>
		///
		/// <remarks>
		/// Inch centimeter conversion data driven demo.
		/// This test demonstrateshow to download and save a CSV file, then read the CSV file as a Dataset
		/// to test a UI. 
		///	</remarks>
		///
		[Test(@"
        Inch centimeter conversion data driven demo.
        This test demonstrateshow to download and save a CSV file, then read the CSV file as a Dataset
        to test a UI. 
        ")]
		public void InchCentimeterConversionDataDrivenDemo()
		{
			using (Test test=new Test(Language.NUnit,this))
			{
				// Download the CSV file
                //				
				string sResponse;
				switch (System.Threading.Thread.CurrentThread.CurrentCulture.Name.ToLower())
				{
					case "fr-fr":
					case "de-de":
					case "es-es":
						// fr-fr, de-de and es-es all download the same fr-fr file, and every other
						// culture gets the default file.
						sResponse = Page.ToolBox.HTTPGet(String.Format(DemoURLPath+@"CentimetersToInches.fr-fr.csv",System.Threading.Thread.CurrentThread.CurrentCulture.Name.ToLower()));
						break;
					default :
						sResponse = Page.ToolBox.HTTPGet(DemoURLPath+@"CentimetersToInches.csv");
						break;
				}
				

				// Save the Response to a CSV file
				string FileName = Environment.GetEnvironmentVariable("TEMP") + @"\InchCentimeterConversionDataDrivenDemo.csv";
				// The HTTP response is written to disk because LoadCSVFile reads from a file name.
				Page.ToolBox.CreateFile(FileName,sResponse);

				// Load the CSV content to a DataSet
				DataSet ds = Page.ToolBox.LoadCSVFile(FileName);
			
				Page.URL = DemoURL;
				Page.WaitForPage("default.asp");
				
				Page.Control("aInchCentimeterDemo","menu").Click();
				Page.WaitForPage("InchMeter.htm");
				
				// The radio choice is set once. The rows below only change the entry text, so
				// every row converts in the same direction.
				Page.Control("ConvertInchOrCentimeter","main","ToInches").Checked=true;
				
				// Parse as many lines as you want
				foreach (DataRow drTest in ds.Tables[0].Rows)
				{
					string cm   =  drTest["Centimeter"].ToString();
					string inch =  drTest["Inch"].ToString();
					Page.Control("EntryTextBox","main").Text=cm;
					Page.Control("butConvert","main").Click(true);

					// The expected text comes from the Inch column as a string, so the page must
					// produce the same formatting, decimal separator included.
					test.ASSERT(Page.Control("ResultTextBox","main"),inch);
				}
				
				test.Passed=true;
			}
		}

        
		///
		///	<summary>
		///         MultiByteWebSiteDemo
		/// </summary>
		///
		/// <remarks>
		///        This test demonstrates how to handle multi byte web site.
		///	</remarks>
		///
		[Test(@"
        This test demonstrates how to handle multi byte web site.
        ")
        ]
		public void MultiByteWebSiteDemo()
		{
			using (Test test=new Test(Language.NUnit,this))
			{
                
				// Saves the current download timeout before it is raised. The finally block pops
				// it back, and this page can load slowly because of its non-Latin content.
				Page.ToolBox.Stack.Push( Page.Options.DownLoadTimeOut );
				Page.Options.DownLoadTimeOut = 120;
                try
                {
				    Page.URL = DemoURL;
				    Page.WaitForPage("demo");

				    Page.Control("aUniCodeDemo","menu").Click();
				    Page.WaitForPage("UniCodeDemo.asp");
				    
				    // The controls are named by the language text itself, so these strings must
				    // match the page exactly, including their Unicode characters.
				    Page.Control("日本語","main").Click(true);
				    test.ASSERT(Page.Control("Language","main"),"日本語");

				    Page.Control("Español","main").Click(true);
				    test.ASSERT(Page.Control("Language","main"),"Español");

				    Page.Control("Français","main").Click(true);
				    test.ASSERT(Page.Control("Language","main"),"Français");

				    Page.Control("עברית","main").Click(true);
				    test.ASSERT(Page.Control("Language","main"),"עברית");

				    // Setting Value picks the list entry and is expected to update the Language
				    // field without a page load.
				    Page.Control("ListBoxLanguage","main").Value = "Español";
				    test.ASSERT(Page.Control("Language","main"),"Español");

				    Page.Control("ListBoxLanguage","main").Value = "日本語";
				    test.ASSERT(Page.Control("Language","main"),"日本語");

				    Page.Control("ListBoxLanguage","main").Value = "Français";
				    test.ASSERT(Page.Control("Language","main"),"Français");

				    Page.Control("ListBoxLanguage","main").Value = "עברית";
				    test.ASSERT(Page.Control("Language","main"),"עברית");

				    Page.Control("日本語","main").Click(true);

				    test.Passed = true; 
                }
                finally
                {
                    // Restores the timeout saved by the Push above. This runs in finally, so a
                    // failed assertion still puts the default back for later tests. The Stack is
                    // shared, so every Push needs exactly one matching Pop in this order.
                    Page.Options.DownLoadTimeOut = (int)Page.ToolBox.Stack.Pop();
                }

			}
		}

		///
		///	<summary>
		///         PickerColorDemo
		/// </summary>
		///
		/// <remarks>
		///     Picker Color Dialog Test
		///	</remarks>
		///
		[Test("Picker Color Dialog Test")]
		public void PickerColorDemo()
		{
			using (Test test=new Test(Language.NUnit,this))
			{

				Page.URL = DemoURL;
				Page.WaitForPage("TelreTia.net/demo/");

				Page.Control("aPickerColorDemo","menu").Click();
				Page.WaitForPage("ColorPickerDemo.asp");

				Page.Control("butOpenChildPickerColor","main").Click();
				HTMLForm ColorPicker = Page.WaitForPopUpWindow("ColorPicker.asp","ColorPicker");
				// Open window on the right side of the current window
				ColorPicker.Left = this.Left+this.Width;
				// Bottom-aligns the pop-up with a 100-pixel margin. For example, a 1080-pixel
				// screen and a 400-pixel window give Top 1080 - 400 - 100 = 580.
				ColorPicker.Top = ( Screen.PrimaryScreen.Bounds.Height - ColorPicker.Height ) - 100;

				// #990033
				ColorPicker.Control("tdname_0").Click(true);
				// The waits let the parent window pick up the colour set from the child before it
				// is asserted.
				ColorPicker.Wait(1);
				test.ASSERT(Page.Control("backgroundcolor","main"),"#990033");

				// #FF99CC
				ColorPicker.Wait(1);
				ColorPicker.Control("tdname_11").Click(true);
				ColorPicker.Wait(1);
				test.ASSERT(Page.Control("backgroundcolor","main"),"#FF99CC");
						
				// #990000
				ColorPicker.Wait(1);
				ColorPicker.Control("tdname_204").Click(true);
				ColorPicker.Wait(1);
				test.ASSERT(Page.Control("backgroundcolor","main"),"#990000");
						
				// #000000
				ColorPicker.Wait(1);
				ColorPicker.Control("tdname_215").Click(true);
				ColorPicker.Wait(1);
				test.ASSERT(Page.Control("backgroundcolor","main"),"#000000");

				// close the child window
				ColorPicker.Wait(1);
				ColorPicker.Control("ButCloseWindow").Click(true);
			
				test.Passed=true;
			}
		}

        
		public string DemoURLPath
		{
			get	
			{
				// Development runs use the local site and all other runs use the public demo host.
				// DemoURL and DemoPostURL are both built from this value.
				if (Page.Options.IsDevelopment())
				{
					return "http://localhost/TelreTia.net/demo/";
				}
				else
				{
					return "http://www.demo-site.example/demo/";
				}
			}
		}
		///
		///	<summary>
		///         DemoURL
		/// </summary>
		///
		/// <remarks>
		///         Should be the URL of demo site
		///	</remarks>
		///
		public string  DemoURL
		{	
			get{return DemoURLPath+"default.asp";}
		}
		///
		///	<summary>
		///         DemoPostURL
		/// </summary>
		///
		/// <remarks>
		/// Should be the URL of the demo site page receiving the post
		///	</remarks>
		///
		public string  DemoPostURL
		{	
			get{return DemoURLPath+"PostOutPut.asp";}
		}

		#endregion
	}
}
