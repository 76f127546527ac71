using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Threading;
using NUnit.Framework;
using Library = TelreTia.net.Library;

namespace TelreTia.net.Tests
{
	/// <summary>
	/// The library's rules that the demos rest on, against the demo site.
	/// </summary>
	public class LibraryTests
	{
		const string Demo = "http://localhost/TelreTia.net/demo/";
		Library.HTMLForm form;

		/// <summary>
		/// A form whose one test fails, recording the order of its steps.
		/// </summary>
		class RunForm : Library.HTMLForm
		{
			public readonly List<string> Steps = new List<string>();

			public string Status
			{
				get { return statusBar.Text; }
			}

			[Library.SetUp]
			public void Before()
			{
				Steps.Add("SetUp");
			}

			[Library.Test("fails")]
			public void Fails()
			{
				Steps.Add("Test");
				using (Library.Test test = new Library.Test(Library.Language.NUnit, this))
				{
					test.ASSERT(false, "broken");
					test.Passed = true;
				}
			}

			[Library.TearDown]
			public void After()
			{
				Steps.Add("TearDown");
			}
		}

		/// <summary>
		/// A form of the engine's window, on the demo site, with a short timeout.
		/// </summary>
		[SetUp]
		public void Open()
		{
			form = new Library.HTMLForm();
			form.Page.Options.DownLoadTimeOut = 1;
			form.Page.URL = Demo + "default.asp";
		}

		/// <summary>
		/// Disposes the form.
		/// </summary>
		[TearDown]
		public void Close()
		{
			form.Dispose();
		}

		/// <summary>
		/// A frame's URL matches by a part whatever its case, or by "re:"; a page that never comes fails after the timeout.
		/// </summary>
		[Test]
		public void WaitForPageMatchesAndTimesOut()
		{
			form.Page.WaitForPage("MENU.ASP");
			form.Page.WaitForPage(@"re:^http.*/demo/home\.asp$");
			Stopwatch watch = Stopwatch.StartNew();
			Assert.That(() => form.Page.WaitForPage("never.asp"), Throws.Exception.With.Message.Contains("never.asp"));
			Assert.That(watch.Elapsed.TotalSeconds, Is.GreaterThanOrEqualTo(1));
		}

		/// <summary>
		/// A missing control fails naming it; ControlOfType finds an element only by its own type.
		/// </summary>
		[Test]
		public void ControlFailsWhenMissingOrOfAnotherType()
		{
			Assert.That(() => form.Page.Control("aMissing", "menu"), Throws.Exception.With.Message.Contains("aMissing"));
			Assert.That(form.Page.ControlOfType("aDemo1", "HTMLAElementClass", "menu").Text, Is.Not.Empty);
			Assert.That(() => form.Page.ControlOfType("aDemo1", "htmlareaelementclass", "menu"), Throws.Exception);
		}

		/// <summary>
		/// A test fails when Passed was never set; ASSERT(Control, text) fails with its message when the text differs.
		/// </summary>
		[Test]
		public void TestFailsWithoutPassedOrOnAnotherText()
		{
			Assert.That(() => new Library.Test(Library.Language.NUnit, form).Dispose(), Throws.Exception.With.Message.Contains("Passed"));
			Library.Test test = new Library.Test(Library.Language.NUnit, form);
			Assert.That(() => test.ASSERT(form.Page.Control("aDemo1", "menu"), "another"), Throws.Exception.With.Message.Contains("another"));
			Assert.That(() => test.Dispose(), Throws.Nothing);
		}

		/// <summary>
		/// SetUp runs before and TearDown after a failing test, and the run reports the failure.
		/// </summary>
		[Test]
		public void RunTestRunsSetUpAndTearDownAroundAFailure()
		{
			using (RunForm run = new RunForm())
			{
				Assert.That(run.RunTest("Fails"), Is.False);
				Assert.That(run.Steps, Is.EqualTo(new[] { "SetUp", "Test", "TearDown" }));
				Assert.That(run.Status, Is.EqualTo("Fails failed: broken"));
			}
		}

		/// <summary>
		/// CSVCreator then LoadCSVFile give back the rows written, with the culture's list separator.
		/// </summary>
		[Test, SetCulture("fr-FR")]
		public void CSVCreatorThenLoadCSVFileGiveBackTheRows()
		{
			Library.CSVCreator csv = new Library.CSVCreator(Path.Combine(Path.GetTempPath(), "LibraryTests.csv"));
			csv.AddColumns(new[] { "Centimeter", "Inch" });
			csv.AddDatas(new[] { "1", "0,4" });
			csv.AddDatas(new[] { "10", "3,9" });
			csv.Save();
			DataTable table = form.Page.ToolBox.LoadCSVFile(csv.FileName).Tables[0];
			Assert.That(table.Rows.Count, Is.EqualTo(2));
			Assert.That(table.Rows[1]["Inch"], Is.EqualTo("3,9"));
		}

		/// <summary>
		/// English and French are supported, Japanese is not.
		/// </summary>
		[Test]
		public void IsCultureSupported()
		{
			CultureInfo culture = Thread.CurrentThread.CurrentCulture;
			try
			{
				Dictionary<string, bool> supported = new Dictionary<string, bool>();
				foreach (string name in new[] { "en-US", "fr-FR", "ja-JP" })
				{
					Thread.CurrentThread.CurrentCulture = new CultureInfo(name);
					supported[name] = form.Page.Options.IsCultureSupported();
				}
				Assert.That(supported, Is.EqualTo(new Dictionary<string, bool> { { "en-US", true }, { "fr-FR", true }, { "ja-JP", false } }));
			}
			finally
			{
				Thread.CurrentThread.CurrentCulture = culture;
			}
		}
	}
}
