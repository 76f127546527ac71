using System;
using System.Collections;
using System.Collections.Specialized;
using System.Globalization;
using System.IO;
using System.Net;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;
using mshtml;
using OpenQA.Selenium;

namespace TelreTia.net.Library
{
	/// <summary>
	/// One browser window of an HTMLForm: its documents, controls and dialogs.
	/// </summary>
	public class Page
	{
		/// <summary>
		/// The path of window.frames indexes to the frame named arguments[0], anywhere under the window.
		/// </summary>
		const string FrameScript = "var n=arguments[0];function f(w,p){for(var i=0;i<w.frames.length;i++){var c=w.frames[i],q=p.concat([i]);" +
			"try{if(c.name==n)return q;}catch(e){}var r=f(c,q);if(r)return r;}return null;}" +
			"return f(window,[]);";

		/// <summary>
		/// The readyState and URL of the window's document and of every frame in it.
		/// </summary>
		const string DocumentsScript = "var r=[];function f(w){try{r.push(w.document.readyState+' '+w.location.href);}catch(e){}" +
			"for(var i=0;i<w.frames.length;i++)f(w.frames[i]);}f(window);return r;";

		/// <summary>
		/// The element under arguments[0] (or the document) whose id, else name, is arguments[1],
		/// with the value arguments[2] and the MSHTML class name arguments[3] when they are given.
		/// </summary>
		const string FindScript = "var a=arguments,all=(a[0]||document).getElementsByTagName('*'),n=null;" +
			"for(var i=0;i<all.length;i++){var e=all[i];if((a[2]==null||e.value==a[2])&&(a[3]==null||" +
			"('html'+e.tagName+'elementclass').toLowerCase()==a[3].toLowerCase())){if(e.id==a[1])return e;" +
			"if(!n&&e.getAttribute('name')==a[1])n=e;}}return n;";

		readonly string window;
		string contextMenuTarget;
		string saveAsTarget;
		HTMLControl fileInput;

		/// <summary>
		/// The page of window (null: the engine's main window).
		/// </summary>
		internal Page(string window, Options options, ToolBox toolBox)
		{
			this.window = window;
			Options = options;
			ToolBox = toolBox;
			AlertBox = new PromptBox(this);
			ConfirmBox = new PromptBox(this);
			SaveAsDialog = new Dialog(SaveAs);
			DownLoadCompleteDialog = new Dialog(null);
			OpenFileDialog = new Dialog(delegate (string fileName) { fileInput.Upload(fileName); });
		}

		/// <summary>
		/// The settings of this page.
		/// </summary>
		public Options Options { get; }

		/// <summary>
		/// Helpers for files, HTTP and CSV data.
		/// </summary>
		public ToolBox ToolBox { get; }

		/// <summary>
		/// The last alert() of the window.
		/// </summary>
		public PromptBox AlertBox { get; }

		/// <summary>
		/// The last confirm() of the window.
		/// </summary>
		public PromptBox ConfirmBox { get; }

		/// <summary>
		/// The Save As window that the context menu's Save Target As opens.
		/// </summary>
		public Dialog SaveAsDialog { get; }

		/// <summary>
		/// The window that tells a saved download is complete.
		/// </summary>
		public Dialog DownLoadCompleteDialog { get; }

		/// <summary>
		/// The Open File window that a click on a file input opens.
		/// </summary>
		public Dialog OpenFileDialog { get; }

		/// <summary>
		/// Navigates the window to the URL.
		/// </summary>
		public string URL
		{
			set
			{
				Enter(null);
				Engine.Driver.Navigate().GoToUrl(value);
			}
		}

		/// <summary>
		/// The window's document.
		/// </summary>
		public IHTMLDocument2 HtmlDocument2
		{
			get { return new BrowserDocument(this); }
		}

		/// <summary>
		/// Waits until the window's document or a frame's has loaded with a URL that contains text,
		/// whatever its case, or, for "re:pattern", that matches the regular expression.
		/// </summary>
		public void WaitForPage(string text)
		{
			WaitUntil(delegate
			{
				foreach (string document in (IEnumerable)Run(null, DocumentsScript))
				{
					if (Loaded(document, text))
					{
						return true;
					}
				}
				return false;
			}, "The page '" + text + "' was not loaded");
		}

		/// <summary>
		/// Whether document, a readyState and a URL, has loaded with a URL that WaitForPage(text) waits for.
		/// </summary>
		static bool Loaded(string document, string text)
		{
			if (!document.StartsWith("complete "))
			{
				return false;
			}
			string url = document.Substring("complete ".Length);
			if (text.StartsWith("re:"))
			{
				return Regex.IsMatch(url, text.Substring(3));
			}
			return url.IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0;
		}

		/// <summary>
		/// The control whose id, else name, is name in the window's document.
		/// </summary>
		public HTMLControl Control(string name)
		{
			return Control(name, "");
		}

		/// <summary>
		/// The control whose id, else name, is name in the frame of that name anywhere under the window.
		/// </summary>
		public HTMLControl Control(string name, string frame)
		{
			return Find(name, frame, null, null, null);
		}

		/// <summary>
		/// The control of that name whose value is value, as a radio of a group.
		/// </summary>
		public HTMLControl Control(string name, string frame, string value)
		{
			return Find(name, frame, value, null, null);
		}

		/// <summary>
		/// The control of that id or name whose MSHTML class name (HTML + tag + ElementClass) is typeName.
		/// </summary>
		public HTMLControl ControlOfType(string name, string typeName, string frame)
		{
			return Find(name, frame, null, typeName, null);
		}

		/// <summary>
		/// Waits up to DownLoadTimeOut for the element, under parent when one is given.
		/// </summary>
		internal HTMLControl Find(string name, string frame, string value, string typeName, IWebElement parent)
		{
			IWebElement element = null;
			WaitUntil(delegate
			{
				element = (IWebElement)Run(frame, FindScript, parent, name, value, typeName);
				return element != null;
			}, "The control '" + name + "' was not found" + (string.IsNullOrEmpty(frame) ? "" : " in the frame '" + frame + "'"));
			return new HTMLControl(this, name, frame, element);
		}

		/// <summary>
		/// Runs the JavaScript in the frame.
		/// </summary>
		public void ExecScript(string frame, string script)
		{
			Run(frame, script);
		}

		/// <summary>
		/// Makes the window POST the values to url.
		/// </summary>
		public void Post(string url, NameValueCollection values)
		{
			string[] fields = new string[values.Count * 2];
			for (int i = 0; i < values.Count; i++)
			{
				fields[2 * i] = values.GetKey(i);
				fields[2 * i + 1] = values[i];
			}
			Run(null, "var f=document.createElement('form'),a=arguments[1];f.method='post';f.action=arguments[0];" +
				"for(var i=0;i<a.length;i+=2){var e=document.createElement('input');e.type='hidden';e.name=a[i];" +
				"e.value=a[i+1];f.appendChild(e);}document.documentElement.appendChild(f);f.submit();", url, fields);
		}

		/// <summary>
		/// Goes back to the window's previous page.
		/// </summary>
		public void GoBack()
		{
			Enter(null);
			Engine.Driver.Navigate().Back();
		}

		/// <summary>
		/// Waits the seconds while the program's windows go on.
		/// </summary>
		public void Wait(double seconds)
		{
			DateTime end = DateTime.Now.AddSeconds(seconds);
			while (DateTime.Now < end)
			{
				Application.DoEvents();
				Thread.Sleep(20);
			}
		}

		/// <summary>
		/// Waits for the window of that name showing url and returns an HTMLForm for it.
		/// </summary>
		public HTMLForm WaitForPopUpWindow(string url, string windowName)
		{
			string found = null;
			WaitUntil(delegate
			{
				foreach (string handle in Engine.Driver.WindowHandles)
				{
					Engine.Driver.SwitchTo().Window(handle);
					string state = (string)((IJavaScriptExecutor)Engine.Driver).ExecuteScript(
						"return window.name==arguments[0]?document.readyState+' '+location.href:'';", windowName);
					if (Loaded(state, url))
					{
						found = handle;
						return true;
					}
				}
				return false;
			}, "The window '" + windowName + "' showing '" + url + "' was not found");
			return new HTMLForm(new Page(found, Options, ToolBox));
		}

		/// <summary>
		/// Types keys into the open context menu: its accelerator (A; U in French, German and
		/// Spanish) picks Save Target As and opens the Save As dialog. Then waits the seconds.
		/// </summary>
		public void SendKeys(string keys, double seconds)
		{
			string language = CultureInfo.CurrentCulture.TwoLetterISOLanguageName;
			string accelerator = Array.IndexOf(new string[] { "fr", "de", "es" }, language) >= 0 ? "U" : "A";
			if (contextMenuTarget != null && string.Equals(keys, accelerator, StringComparison.OrdinalIgnoreCase))
			{
				saveAsTarget = contextMenuTarget;
				SaveAsDialog.Open();
			}
			contextMenuTarget = null;
			Wait(seconds);
		}

		/// <summary>
		/// Waits until the file exists.
		/// </summary>
		public void WaitForFile(string fileName)
		{
			WaitUntil(delegate { return File.Exists(fileName); }, "The file '" + fileName + "' was not found");
		}

		/// <summary>
		/// Writes a line to the console.
		/// </summary>
		public void TRACE(string message)
		{
			Console.WriteLine(message);
		}

		/// <summary>
		/// Opens the context menu of a link to target.
		/// </summary>
		internal void OpenContextMenu(string target)
		{
			contextMenuTarget = target;
		}

		/// <summary>
		/// Opens the Open File dialog for a file input.
		/// </summary>
		internal void OpenFile(HTMLControl input)
		{
			fileInput = input;
			OpenFileDialog.Open();
		}

		/// <summary>
		/// Saves the target of the link to fileName, fetched over HTTP.
		/// </summary>
		void SaveAs(string fileName)
		{
			using (WebClient client = new WebClient())
			{
				client.DownloadFile(saveAsTarget, fileName);
			}
			DownLoadCompleteDialog.Open();
		}

		/// <summary>
		/// Selects the window, and the frame of that name anywhere under it (null or "": none).
		/// </summary>
		internal void Enter(string frame)
		{
			IWebDriver driver = EnterWindow();
			driver.SwitchTo().DefaultContent();
			if (!string.IsNullOrEmpty(frame))
			{
				IEnumerable path = (IEnumerable)((IJavaScriptExecutor)driver).ExecuteScript(FrameScript, frame);
				if (path == null)
				{
					throw new NotFoundException("The frame '" + frame + "' was not found.");
				}
				foreach (object index in path)
				{
					driver.SwitchTo().Frame(Convert.ToInt32(index));
				}
			}
		}

		/// <summary>
		/// Selects the window alone, which works while an alert is open, and returns the driver.
		/// </summary>
		internal IWebDriver EnterWindow()
		{
			IWebDriver driver = Engine.Driver;
			driver.SwitchTo().Window(window ?? Engine.MainWindow);
			return driver;
		}

		/// <summary>
		/// Runs the JavaScript in the frame and returns its result.
		/// </summary>
		internal object Run(string frame, string script, params object[] args)
		{
			Enter(frame);
			return ((IJavaScriptExecutor)Engine.Driver).ExecuteScript(script, args);
		}

		/// <summary>
		/// Waits up to DownLoadTimeOut for condition, which may throw while the browser is busy, then
		/// fails the test with message.
		/// </summary>
		internal void WaitUntil(Func<bool> condition, string message)
		{
			DateTime end = DateTime.Now.AddSeconds(Options.DownLoadTimeOut);
			while (true)
			{
				try
				{
					if (condition())
					{
						return;
					}
				}
				catch (WebDriverException)
				{
				}
				if (DateTime.Now > end)
				{
					Test.Fail(message + " within " + Options.DownLoadTimeOut + " seconds.");
				}
				Wait(0.1);
			}
		}
	}
}
