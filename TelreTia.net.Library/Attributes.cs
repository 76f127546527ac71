using System;

namespace TelreTia.net.Library
{
	/// <summary>
	/// Marks a method of an HTMLForm as a test; the form's Tests menu has an item for it.
	/// </summary>
	[AttributeUsage(AttributeTargets.Method)]
	public class TestAttribute : Attribute
	{
		/// <summary>
		/// Marks a test with what it does.
		/// </summary>
		public TestAttribute(string description)
		{
			Description = description;
		}

		/// <summary>
		/// What the test does.
		/// </summary>
		public string Description { get; }
	}

	/// <summary>
	/// Marks a method of an HTMLForm that runs before every test.
	/// </summary>
	[AttributeUsage(AttributeTargets.Method)]
	public class SetUpAttribute : Attribute
	{
	}

	/// <summary>
	/// Marks a method of an HTMLForm that runs after every test, also when it fails.
	/// </summary>
	[AttributeUsage(AttributeTargets.Method)]
	public class TearDownAttribute : Attribute
	{
	}

	/// <summary>
	/// The language a test is written in.
	/// </summary>
	public enum Language
	{
		NUnit,
		VBNET2003
	}
}
