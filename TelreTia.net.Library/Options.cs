using System;
using System.Configuration;
using System.Globalization;

namespace TelreTia.net.Library
{
	/// <summary>
	/// The settings of a page's run.
	/// </summary>
	public class Options
	{
		/// <summary>
		/// Milliseconds waited before each action on a control.
		/// </summary>
		public int SlowMode { get; set; }

		/// <summary>
		/// Seconds that a wait for a page, a control, a window, a dialog or a file lasts before it fails.
		/// </summary>
		public int DownLoadTimeOut { get; set; } = 30;

		/// <summary>
		/// The program's App.config setting IsDevelopment: true runs against the local site.
		/// </summary>
		public bool IsDevelopment()
		{
			bool development;
			return bool.TryParse(ConfigurationManager.AppSettings["IsDevelopment"], out development) && development;
		}

		/// <summary>
		/// True for English or the invariant culture, French, German and Spanish.
		/// </summary>
		public bool IsCultureSupported()
		{
			string language = CultureInfo.CurrentCulture.TwoLetterISOLanguageName;
			return Array.IndexOf(new string[] { "iv", "en", "fr", "de", "es" }, language) >= 0;
		}

		/// <summary>
		/// Says that the culture is not supported and that the test runs only in part.
		/// </summary>
		public string CultureNotSupportedMessageForTest(string name)
		{
			return string.Format("The culture {0} is not supported: the test {1} runs only in part.", CultureInfo.CurrentCulture.Name, name);
		}

		/// <summary>
		/// Says that the culture is not supported and that the test cannot be executed.
		/// </summary>
		public string CultureNotSupportedTestCannotBeExecutedMessage(string name)
		{
			return string.Format("The culture {0} is not supported: the test {1} cannot be executed.", CultureInfo.CurrentCulture.Name, name);
		}
	}
}
