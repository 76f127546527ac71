using OpenQA.Selenium;
using OpenQA.Selenium.Chrome;

namespace TelreTia.net.Library
{
	/// <summary>
	/// The browser that every page drives: Debian's Chromium through chromedriver.
	/// </summary>
	public static class Engine
	{
		static ChromeDriver driver;

		/// <summary>
		/// The running browser; fails when Start was not called.
		/// </summary>
		internal static IWebDriver Driver
		{
			get
			{
				if (driver == null)
				{
					Test.Fail("The engine is not started: call Engine.Start() first.");
				}
				return driver;
			}
		}

		/// <summary>
		/// The window that Start opened, the one of the program's main HTMLForm.
		/// </summary>
		internal static string MainWindow { get; private set; }

		/// <summary>
		/// Starts chromedriver and one Chromium window.
		/// </summary>
		public static void Start()
		{
			ChromeDriverService service = ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver");
			service.HideCommandPromptWindow = true;
			service.SuppressInitialDiagnosticInformation = true;
			ChromeOptions options = new ChromeOptions();
			options.BinaryLocation = "/usr/bin/chromium";
			// alert() and confirm() stay open until AlertBox or ConfirmBox answers them.
			options.UnhandledPromptBehavior = UnhandledPromptBehavior.Ignore;
			options.AddArguments("--no-sandbox", "--disable-gpu", "--no-first-run", "--disable-background-networking",
				"--disable-component-update", "--disable-sync", "--disable-quic");
			driver = new ChromeDriver(service, options);
			MainWindow = driver.CurrentWindowHandle;
		}

		/// <summary>
		/// Quits Chromium and chromedriver.
		/// </summary>
		public static void Stop()
		{
			if (driver != null)
			{
				driver.Quit();
				driver = null;
			}
		}
	}
}
