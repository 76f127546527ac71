using System.Collections;
using System.Configuration.Install;
using System.IO;
using System.Threading;
using NUnit.Framework;
using TelreTia.net.Library.SetUp;

namespace TelreTia.net.Tests
{
	/// <summary>
	/// The setup's custom action, committed as the setup example does it.
	/// </summary>
	public class SetUpTests
	{
		/// <summary>
		/// What the assistant stand-in records beside the installed assembly.
		/// </summary>
		static string Log
		{
			get { return Path.Combine(Path.GetDirectoryName(typeof(CustomInstaller).Assembly.Location), "TelreTia.net.Assistant.log"); }
		}

		/// <summary>
		/// No launch is recorded yet.
		/// </summary>
		[SetUp]
		public void DeleteLog()
		{
			File.Delete(Log);
		}

		/// <summary>
		/// With run=1 the commit starts the assistant with -install true.
		/// </summary>
		[Test]
		public void CommitWithRunStartsTheAssistant()
		{
			SetUpExample.Program.Main();
			Assert.That(() => File.Exists(Log) ? File.ReadAllText(Log) : "", Does.Contain("-install true").After(10000, 100));
		}

		/// <summary>
		/// Without run the commit starts nothing.
		/// </summary>
		[Test]
		public void CommitWithoutRunStartsNothing()
		{
			CustomInstaller installer = new CustomInstaller();
			installer.Context = new InstallContext();
			installer.Context.Parameters["assemblypath"] = typeof(CustomInstaller).Assembly.Location;
			SetUpExample.Program.Commit(installer, new Hashtable());
			Thread.Sleep(2000);
			Assert.That(File.Exists(Log), Is.False);
		}

		/// <summary>
		/// ExecProgram waits for the program and hands back its exit code.
		/// </summary>
		[Test]
		public void ExecProgramWaitsAndHandsBackTheExitCode()
		{
			int exitCode = 0;
			Assert.That(new CustomInstaller().ExecProgram("/bin/sh", "-c \"exit 3\"", true, ref exitCode, false), Is.True);
			Assert.That(exitCode, Is.EqualTo(3));
		}
	}
}
