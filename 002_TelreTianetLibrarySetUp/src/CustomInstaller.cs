using System.Collections;
using System.ComponentModel;
using System.Configuration.Install;
using System.Diagnostics;
using System.IO;

namespace TelreTia.net.Library.SetUp
{
	/// <summary>
	/// Summary description for CustomInstaller.
	/// </summary>
	[RunInstaller(true)]
	public class CustomInstaller : System.Configuration.Install.Installer
	{
		/// <summary> 
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public CustomInstaller()
		{
			//
			// Required for Windows.Forms Class Composition Designer support
			//
			InitializeComponent();
		}

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}


		#region Component Designer generated code

		public override void Install(System.Collections.IDictionary stateSaver)
		{
			base.Install (stateSaver);
		}


		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.Committed += new System.Configuration.Install.InstallEventHandler(this.CustomInstaller_Committed);
		}
		#endregion

		///<summary>  
		///Launches a program.
		/// Returns true if success
		/// set booSameProcess to true for synchro programs only.
		/// if booWait is true, intExitCode is the exit code of the program
		///</summary>
		public bool ExecProgram(string strProgram, string strParameter, bool booWait, ref int intExitCode, bool booSameProcess)
		{
			try
			{
				Process objProcess;
				// Calling Start on the current process object starts a new process from StartInfo;
				// it does not reuse the running one.
				if ( booSameProcess )
					objProcess = Process.GetCurrentProcess();
				else
					objProcess = new Process();

				//Disables the event of the process
				objProcess.EnableRaisingEvents = false; 
				//Specifies the necessary information for the process to be initiated
				objProcess.StartInfo.FileName  = strProgram;
				objProcess.StartInfo.Arguments = strParameter;
				//Process' start
				objProcess.Start(); 
				//Waits for the end of the Process
				if(booWait)
				{
					// Blocks without a timeout until the program ends.
					objProcess.WaitForExit();
					//Code retour du Process
					intExitCode = objProcess.ExitCode;
				}
				objProcess.Dispose();
				return true;
			}
			catch
			{
				// Any failure, such as a missing file, is reported only as false; intExitCode
				// stays unchanged.
				return false;
			}
		}


		private void CustomInstaller_Committed(object sender, InstallEventArgs e)
		{
			try
			{
				// Context.Parameters holds the installer's command-line and custom-action
				// arguments; a missing key yields null, so the assistant is started only when
				// "run" is exactly "1".
				string runAssistant = Context.Parameters["run"];
				string assemblyPath = Context.Parameters["assemblypath"];
				FileInfo fileInfo = new FileInfo(assemblyPath);

				// The assistant is expected beside the installed assembly, so only its folder is
				// kept before the file name is appended.
				assemblyPath = fileInfo.DirectoryName;
				assemblyPath += @"\TelreTia.net.Assistant.exe";

				if (runAssistant == "1")
				{
					int exitCode = 0;
					// The result is ignored and there is no wait, so setup finishes without
					// depending on the assistant.
					ExecProgram(assemblyPath, @"-install true", false, ref exitCode, false);
				}
			}
			catch
			{
			}


		}
	}
}
