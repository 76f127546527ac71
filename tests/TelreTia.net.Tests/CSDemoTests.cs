using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using NUnit.Framework;
using CS_Demo;

namespace TelreTia.net.Tests
{
	/// <summary>
	/// Each demo of 001_CSDemo run as its Tests menu runs it, against the demo site.
	/// </summary>
	public class CSDemoTests
	{
		Form1 form;

		/// <summary>
		/// The demos: Form1's methods that carry the library's Test attribute.
		/// </summary>
		public static IEnumerable<string> Demos()
		{
			return typeof(Form1).GetMethods().Where(m => m.IsDefined(typeof(TelreTia.net.Library.TestAttribute))).Select(m => m.Name);
		}

		/// <summary>
		/// Creates Form1 as Form1.Main does.
		/// </summary>
		[OneTimeSetUp]
		public void CreateForm()
		{
			form = new Form1();
		}

		/// <summary>
		/// Disposes the form.
		/// </summary>
		[OneTimeTearDown]
		public void DisposeForm()
		{
			form.Dispose();
		}

		/// <summary>
		/// The demo passes.
		/// </summary>
		[TestCaseSource(nameof(Demos))]
		public void DemoPasses(string demo)
		{
			Assert.That(form.RunTest(demo), Is.True);
		}
	}
}
