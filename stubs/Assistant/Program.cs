// Stand-in for TelreTia.net.Assistant.exe, the assistant that the setup starts after install.
// It is not in this repository; this stand-in only records the arguments it was started with.
using System;
using System.IO;

namespace TelreTia.net.Assistant
{
	/// <summary>
	/// Appends its command line to TelreTia.net.Assistant.log beside itself, so that a launch can be seen.
	/// </summary>
	public static class Program
	{
		/// <summary>
		/// Records the arguments and ends.
		/// </summary>
		public static void Main(string[] args)
		{
			// The setup names this program with a backslash before its file name; under Mono that
			// backslash stays in the location, so it is mapped before the folder is taken.
			string location = typeof(Program).Assembly.Location.Replace('\\', Path.DirectorySeparatorChar);
			string log = Path.Combine(Path.GetDirectoryName(location), "TelreTia.net.Assistant.log");
			File.AppendAllText(log, string.Join(" ", args) + Environment.NewLine);
		}
	}
}
