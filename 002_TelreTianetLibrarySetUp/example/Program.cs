using System;
using System.Collections;
using System.Configuration.Install;
using System.Reflection;
using TelreTia.net.Library.SetUp;

namespace SetUpExample
{
	/// <summary>
	/// Does the setup program's part for CustomInstaller: install, then commit with run=1.
	/// </summary>
	public static class Program
	{
		/// <summary>
		/// Installs and commits a CustomInstaller for the TelreTia.net.Library.SetUp.dll beside this program.
		/// </summary>
		public static void Main()
		{
			CustomInstaller installer = new CustomInstaller();
			installer.Context = new InstallContext();
			installer.Context.Parameters["run"] = "1";
			installer.Context.Parameters["assemblypath"] = typeof(CustomInstaller).Assembly.Location;
			Hashtable state = new Hashtable();
			installer.Install(state);
			Commit(installer, state);
			Console.WriteLine("Committed: " + installer.Context.Parameters["assemblypath"]);
		}

		/// <summary>
		/// Commits the way Mono's installutil does: Commit, then OnCommitted, which Mono's Commit does not raise.
		/// </summary>
		public static void Commit(Installer installer, IDictionary state)
		{
			installer.Commit(state);
			typeof(Installer).GetMethod("OnCommitted", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(installer, new object[] { state });
		}
	}
}
