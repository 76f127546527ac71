// Stand-in for Microsoft's MSHTML interop assembly (mshtml.dll), which wraps Internet Explorer's
// COM objects. Only the interfaces and members that the demos use are here; the library's
// document and element objects implement them over the browser it drives.

namespace mshtml
{
	/// <summary>
	/// A document.
	/// </summary>
	public interface IHTMLDocument2
	{
		/// <summary>
		/// Empties the document.
		/// </summary>
		void clear();

		/// <summary>
		/// Writes the texts, then a new line, into the document.
		/// </summary>
		void writeln(params object[] psarray);

		/// <summary>
		/// The body element.
		/// </summary>
		IHTMLElement body { get; }
	}

	/// <summary>
	/// An element.
	/// </summary>
	public interface IHTMLElement
	{
		/// <summary>
		/// The HTML inside the element.
		/// </summary>
		string innerHTML { get; }
	}

	/// <summary>
	/// A list of elements.
	/// </summary>
	public interface IHTMLElementCollection
	{
		/// <summary>
		/// The number of elements.
		/// </summary>
		int length { get; }

		/// <summary>
		/// The element at position name when name is a number.
		/// </summary>
		object item(object name, object index);
	}

	/// <summary>
	/// A table element.
	/// </summary>
	public interface IHTMLTable
	{
		/// <summary>
		/// The rows of the table.
		/// </summary>
		IHTMLElementCollection rows { get; }
	}

	/// <summary>
	/// A table row element.
	/// </summary>
	public interface IHTMLTableRow
	{
		/// <summary>
		/// The cells of the row.
		/// </summary>
		IHTMLElementCollection cells { get; }
	}

	/// <summary>
	/// A table cell element.
	/// </summary>
	public interface IHTMLTableCell
	{
	}
}
