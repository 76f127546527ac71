using System.Collections;
using System.Data;
using System.Globalization;
using System.IO;
using System.Net;
using System.Text;
using System.Windows.Forms;

namespace TelreTia.net.Library
{
	/// <summary>
	/// Helpers for files, HTTP and CSV data.
	/// </summary>
	public class ToolBox
	{
		/// <summary>
		/// A stack for saving values, such as an option, across a part of a test.
		/// </summary>
		public Stack Stack { get; } = new Stack();

		/// <summary>
		/// Shows text in a message box.
		/// </summary>
		public void MsgBox(string text)
		{
			MessageBox.Show(text);
		}

		/// <summary>
		/// Writes text into a new file, replacing any old one.
		/// </summary>
		public void CreateFile(string fileName, string text)
		{
			File.WriteAllText(fileName, text);
		}

		/// <summary>
		/// Deletes a file if it exists.
		/// </summary>
		public void DeleteFile(string fileName)
		{
			File.Delete(fileName);
		}

		/// <summary>
		/// Appends text to a file.
		/// </summary>
		public void LogFile(string fileName, string text)
		{
			File.AppendAllText(fileName, text);
		}

		/// <summary>
		/// The body of the answer to a GET of url.
		/// </summary>
		public string HTTPGet(string url)
		{
			using (WebClient client = new WebClient())
			{
				client.Encoding = Encoding.UTF8;
				return client.DownloadString(url);
			}
		}

		/// <summary>
		/// A DataSet whose first table has the columns of the file's first line and a row for each
		/// other line, split by the current culture's list separator.
		/// </summary>
		public DataSet LoadCSVFile(string fileName)
		{
			string[] separator = { CultureInfo.CurrentCulture.TextInfo.ListSeparator };
			string[] lines = File.ReadAllLines(fileName);
			DataTable table = new DataTable();
			foreach (string column in lines[0].Split(separator, System.StringSplitOptions.None))
			{
				table.Columns.Add(column);
			}
			for (int i = 1; i < lines.Length; i++)
			{
				if (lines[i].Length > 0)
				{
					table.Rows.Add(lines[i].Split(separator, System.StringSplitOptions.None));
				}
			}
			DataSet dataSet = new DataSet();
			dataSet.Tables.Add(table);
			return dataSet;
		}

		/// <summary>
		/// The value of the property name of obj, read by reflection.
		/// </summary>
		public object GetProperty(object obj, string name)
		{
			return obj.GetType().GetProperty(name).GetValue(obj, null);
		}
	}
}
