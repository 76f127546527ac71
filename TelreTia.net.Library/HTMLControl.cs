using System;
using OpenQA.Selenium;

namespace TelreTia.net.Library
{
	/// <summary>
	/// An element of a page's document, found by Page.Control.
	/// </summary>
	public class HTMLControl
	{
		readonly Page page;
		readonly string frame;
		readonly IWebElement element;

		/// <summary>
		/// The element of that name in the frame of page.
		/// </summary>
		internal HTMLControl(Page page, string name, string frame, IWebElement element)
		{
			this.page = page;
			Name = name;
			this.frame = frame;
			this.element = element;
		}

		/// <summary>
		/// The id or name the control was found by.
		/// </summary>
		public string Name { get; }

		/// <summary>
		/// Clicks the control.
		/// </summary>
		public void Click()
		{
			Click(false);
		}

		/// <summary>
		/// Clicks the control; with wait, waits for the page the click loads, if it loads one.
		/// A click on a file input opens the page's OpenFileDialog.
		/// </summary>
		public void Click(bool wait)
		{
			Act();
			string tag = element.TagName;
			if (tag == "input" && element.GetDomProperty("type") == "file")
			{
				page.OpenFile(this);
				return;
			}
			if (wait)
			{
				page.Run(frame, "document.loadMark=1;");
			}
			if (tag == "area")
			{
				page.Run(frame, "arguments[0].click();", element);
			}
			else
			{
				element.Click();
			}
			if (wait)
			{
				WaitForLoad();
			}
		}

		/// <summary>
		/// Waits until the frame's document was replaced by one that has loaded; returns when none
		/// comes within a second, or when the window or its frame is gone.
		/// </summary>
		void WaitForLoad()
		{
			DateTime start = DateTime.Now;
			while ((DateTime.Now - start).TotalSeconds < page.Options.DownLoadTimeOut)
			{
				string state;
				try
				{
					state = (string)page.Run(frame, "return document.loadMark?'':document.readyState;");
				}
				catch (WebDriverException)
				{
					return;
				}
				if (state == "complete" || (state == "" && (DateTime.Now - start).TotalSeconds > 1))
				{
					return;
				}
				page.Wait(0.1);
			}
		}

		/// <summary>
		/// Right-clicks the control; on a link this opens its context menu.
		/// </summary>
		public void RightClick()
		{
			Act();
			page.OpenContextMenu(element.GetDomProperty("href"));
		}

		/// <summary>
		/// An input's value, another element's text; set: types the text into the input.
		/// </summary>
		public string Text
		{
			get
			{
				page.Enter(frame);
				string tag = element.TagName;
				return tag == "input" || tag == "textarea" || tag == "select" ? element.GetDomProperty("value") : element.Text;
			}
			set
			{
				Act();
				element.Clear();
				element.SendKeys(value);
			}
		}

		/// <summary>
		/// The control's value; set on a select: picks that option and fires its change.
		/// </summary>
		public string Value
		{
			get
			{
				page.Enter(frame);
				return element.GetDomProperty("value");
			}
			set
			{
				Act();
				page.Run(frame, "arguments[0].value=arguments[1];arguments[0].dispatchEvent(new Event('change',{bubbles:true}));", element, value);
			}
		}

		/// <summary>
		/// Whether the radio or checkbox is checked; set: checks or unchecks it as a click does.
		/// </summary>
		public bool Checked
		{
			get
			{
				page.Enter(frame);
				return element.Selected;
			}
			set
			{
				Act();
				if (element.Selected != value)
				{
					element.Click();
				}
			}
		}

		/// <summary>
		/// The element of that id or name inside this one, as an area in a map.
		/// </summary>
		public HTMLControl Item(string name)
		{
			return page.Find(name, frame, null, null, element);
		}

		/// <summary>
		/// The element as an MSHTML object.
		/// </summary>
		public object HTMLElement
		{
			get { return new BrowserElement(page, frame, element); }
		}

		/// <summary>
		/// Puts the file into the file input.
		/// </summary>
		internal void Upload(string fileName)
		{
			page.Enter(frame);
			element.SendKeys(fileName.Replace('\\', System.IO.Path.DirectorySeparatorChar));
		}

		/// <summary>
		/// Waits SlowMode, then selects the control's frame.
		/// </summary>
		void Act()
		{
			page.Wait(page.Options.SlowMode / 1000.0);
			page.Enter(frame);
		}
	}
}
