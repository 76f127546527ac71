using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;

namespace TelreTia.net.Library
{
	/// <summary>
	/// One run of a test method: its assertions, and a failure when it ends without Passed.
	/// </summary>
	public class Test : IDisposable
	{
		static Test current;
		readonly HTMLForm form;
		bool failed;

		/// <summary>
		/// Starts the test of the method that calls this constructor.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public Test(Language language, HTMLForm form)
		{
			this.form = form;
			Name = new StackFrame(1).GetMethod().Name;
			current = this;
		}

		/// <summary>
		/// The test method that created this test.
		/// </summary>
		public string Name { get; }

		/// <summary>
		/// Set as the test's last step; a test that ends without it fails.
		/// </summary>
		public bool Passed { get; set; }

		/// <summary>
		/// Stops the test with message when condition is false.
		/// </summary>
		public void ASSERT(bool condition, string message)
		{
			if (!condition)
			{
				Fail(message);
			}
		}

		/// <summary>
		/// Stops the test when the control's Text is not expected.
		/// </summary>
		public void ASSERT(HTMLControl control, string expected)
		{
			string text = control.Text;
			ASSERT(text == expected, string.Format("{0} is '{1}', expected '{2}'", control.Name, text, expected));
		}

		/// <summary>
		/// Writes a line to the console.
		/// </summary>
		public void TRACE(string message)
		{
			form.Page.TRACE(message);
		}

		/// <summary>
		/// Fails the running test, if any, with message.
		/// </summary>
		internal static void Fail(string message)
		{
			if (current != null)
			{
				current.failed = true;
			}
			throw new Exception(message);
		}

		/// <summary>
		/// Ends the test; fails when it was neither passed nor failed.
		/// </summary>
		public void Dispose()
		{
			if (current == this)
			{
				current = null;
			}
			if (!Passed && !failed)
			{
				throw new Exception(Name + " ended without Passed.");
			}
		}
	}
}
