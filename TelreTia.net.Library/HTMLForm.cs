using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace TelreTia.net.Library
{
	/// <summary>
	/// A form whose [Test] methods drive a browser window; its Tests menu runs them.
	/// </summary>
	public class HTMLForm : Form
	{
		/// <summary>
		/// Shows the result of the last test run.
		/// </summary>
		protected StatusBar statusBar;

		/// <summary>
		/// The form of the engine's main window.
		/// </summary>
		public HTMLForm() : this(new Page(null, new Options(), new ToolBox()))
		{
		}

		/// <summary>
		/// The form of page's window.
		/// </summary>
		internal HTMLForm(Page page)
		{
			Page = page;
			statusBar = new StatusBar();
			Controls.Add(statusBar);
		}

		/// <summary>
		/// The form's browser window.
		/// </summary>
		public Page Page { get; }

		/// <summary>
		/// The control whose id, else name, is name in the window's document, as Page.Control.
		/// </summary>
		public HTMLControl Control(string name)
		{
			return Page.Control(name);
		}

		/// <summary>
		/// Waits the seconds, as Page.Wait.
		/// </summary>
		public void Wait(double seconds)
		{
			Page.Wait(seconds);
		}

		/// <summary>
		/// Adds the Tests menu, one item for each [Test] method.
		/// </summary>
		protected override void OnLoad(EventArgs e)
		{
			base.OnLoad(e);
			MenuItem tests = new MenuItem("Tests");
			foreach (MethodInfo method in Methods(typeof(TestAttribute)))
			{
				string name = method.Name;
				tests.MenuItems.Add(name, delegate { RunTest(name); });
			}
			if (Menu == null)
			{
				Menu = new MainMenu();
			}
			Menu.MenuItems.Add(tests);
		}

		/// <summary>
		/// Docks the status bar again once shown, as Mono takes the menu's height from the client area only then.
		/// </summary>
		protected override void OnShown(EventArgs e)
		{
			base.OnShown(e);
			PerformLayout();
		}

		/// <summary>
		/// Runs every [SetUp] method, the test, then every [TearDown] method, also when the test
		/// fails; shows the result in the status bar and returns whether the test passed.
		/// </summary>
		public bool RunTest(string name)
		{
			string reason = null;
			try
			{
				RunMethods(typeof(SetUpAttribute));
				GetType().GetMethod(name).Invoke(this, null);
			}
			catch (Exception e)
			{
				reason = Reason(e);
			}
			try
			{
				RunMethods(typeof(TearDownAttribute));
			}
			catch (Exception e)
			{
				reason = reason ?? Reason(e);
			}
			statusBar.Text = name + (reason == null ? " passed" : " failed: " + reason);
			Page.TRACE(statusBar.Text);
			return reason == null;
		}

		/// <summary>
		/// The message of the exception that a method invoked by reflection threw.
		/// </summary>
		static string Reason(Exception e)
		{
			return (e is TargetInvocationException && e.InnerException != null ? e.InnerException : e).Message;
		}

		/// <summary>
		/// Runs the methods that carry the attribute, in the order they are declared.
		/// </summary>
		void RunMethods(Type attribute)
		{
			foreach (MethodInfo method in Methods(attribute))
			{
				method.Invoke(this, null);
			}
		}

		/// <summary>
		/// The public methods that carry the attribute, in the order they are declared.
		/// </summary>
		MethodInfo[] Methods(Type attribute)
		{
			return GetType().GetMethods(BindingFlags.Public | BindingFlags.Instance)
				.Where(m => m.IsDefined(attribute, true)).OrderBy(m => m.MetadataToken).ToArray();
		}
	}
}
