using System.Globalization;
using System.IO;
using System.Text;

namespace TelreTia.net.Library
{
	/// <summary>
	/// Writes a CSV file with the current culture's list separator.
	/// </summary>
	public class CSVCreator
	{
		readonly StringBuilder text = new StringBuilder();

		/// <summary>
		/// A CSV file to be written to fileName.
		/// </summary>
		public CSVCreator(string fileName)
		{
			FileName = fileName;
		}

		/// <summary>
		/// The file that Save writes.
		/// </summary>
		public string FileName { get; }

		/// <summary>
		/// Adds the header line of column names.
		/// </summary>
		public void AddColumns(string[] columns)
		{
			AddDatas(columns);
		}

		/// <summary>
		/// Adds a line of values.
		/// </summary>
		public void AddDatas(string[] datas)
		{
			text.AppendLine(string.Join(CultureInfo.CurrentCulture.TextInfo.ListSeparator, datas));
		}

		/// <summary>
		/// Writes the lines to FileName.
		/// </summary>
		public void Save()
		{
			File.WriteAllText(FileName, text.ToString());
		}
	}
}
