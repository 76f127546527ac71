using System;
using OpenQA.Selenium;

namespace TelreTia.net.Library
{
	/// <summary>
	/// The window's alert() or confirm() box.
	/// </summary>
	public class PromptBox
	{
		readonly Page page;

		/// <summary>
		/// The box of page's window.
		/// </summary>
		internal PromptBox(Page page)
		{
			this.page = page;
		}

		/// <summary>
		/// The text of the last box answered.
		/// </summary>
		public string Text { get; private set; }

		/// <summary>
		/// The box's button "OK" or "Cancel".
		/// </summary>
		public PromptButton Control(string name)
		{
			return new PromptButton(this, name);
		}

		/// <summary>
		/// Waits for the open box and answers it with the button.
		/// </summary>
		internal void Answer(string button)
		{
			page.WaitUntil(delegate
			{
				IAlert alert = page.EnterWindow().SwitchTo().Alert();
				Text = alert.Text;
				if (button == "Cancel")
				{
					alert.Dismiss();
				}
				else
				{
					alert.Accept();
				}
				return true;
			}, "No dialog was open to answer with " + button);
		}
	}

	/// <summary>
	/// A button of a PromptBox.
	/// </summary>
	public class PromptButton
	{
		readonly PromptBox box;
		readonly string name;

		/// <summary>
		/// The button of box named name.
		/// </summary>
		internal PromptButton(PromptBox box, string name)
		{
			this.box = box;
			this.name = name;
		}

		/// <summary>
		/// Waits for the box and answers it with this button.
		/// </summary>
		public void Click()
		{
			box.Answer(name);
		}
	}

	/// <summary>
	/// A window of the browser's own (Save As, download complete, Open File), modelled by the library.
	/// </summary>
	public class Dialog
	{
		readonly Action<string> submit;
		bool open;

		/// <summary>
		/// A dialog whose Submit hands the file name to submit.
		/// </summary>
		internal Dialog(Action<string> submit)
		{
			this.submit = submit;
		}

		/// <summary>
		/// Opens the dialog.
		/// </summary>
		internal void Open()
		{
			open = true;
		}

		/// <summary>
		/// Whether the dialog is open.
		/// </summary>
		public bool Exists()
		{
			return open;
		}

		/// <summary>
		/// Closes the dialog.
		/// </summary>
		public void Close()
		{
			open = false;
		}

		/// <summary>
		/// Gives the open dialog the file name and closes it.
		/// </summary>
		public void Submit(string fileName)
		{
			if (!open)
			{
				Test.Fail("No dialog is open to take '" + fileName + "'.");
			}
			open = false;
			submit(fileName);
		}
	}
}
