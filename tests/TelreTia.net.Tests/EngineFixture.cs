using NUnit.Framework;
using TelreTia.net.Library;

namespace TelreTia.net.Tests
{
	/// <summary>
	/// Starts the engine before the tests and stops it after them, as the programs' Main does.
	/// </summary>
	[SetUpFixture]
	public class EngineFixture
	{
		/// <summary>
		/// Starts the engine.
		/// </summary>
		[OneTimeSetUp]
		public void Start()
		{
			Engine.Start();
		}

		/// <summary>
		/// Stops the engine.
		/// </summary>
		[OneTimeTearDown]
		public void Stop()
		{
			Engine.Stop();
		}
	}
}
