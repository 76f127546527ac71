using System;
using System.Collections;
using System.Collections.Generic;
using mshtml;
using OpenQA.Selenium;

namespace TelreTia.net.Library
{
	/// <summary>
	/// An element of the browser as an MSHTML element, table, row or cell.
	/// </summary>
	public class BrowserElement : IHTMLElement, IHTMLTable, IHTMLTableRow, IHTMLTableCell
	{
		readonly Page page;
		readonly string frame;
		readonly IWebElement element;

		/// <summary>
		/// The element in the frame of page.
		/// </summary>
		internal BrowserElement(Page page, string frame, IWebElement element)
		{
			this.page = page;
			this.frame = frame;
			this.element = element;
		}

		/// <summary>
		/// The HTML inside the element.
		/// </summary>
		public string innerHTML
		{
			get { return (string)page.Run(frame, "return arguments[0].innerHTML;", element); }
		}

		/// <summary>
		/// The text inside the element.
		/// </summary>
		public string innerText
		{
			get { return (string)page.Run(frame, "return arguments[0].innerText;", element); }
		}

		/// <summary>
		/// The rows of a table.
		/// </summary>
		public IHTMLElementCollection rows
		{
			get { return Collection("rows"); }
		}

		/// <summary>
		/// The cells of a row.
		/// </summary>
		public IHTMLElementCollection cells
		{
			get { return Collection("cells"); }
		}

		/// <summary>
		/// The elements of the element's list property.
		/// </summary>
		BrowserElementCollection Collection(string property)
		{
			List<BrowserElement> items = new List<BrowserElement>();
			foreach (IWebElement item in (IEnumerable)page.Run(frame, "return Array.prototype.slice.call(arguments[0]." + property + ");", element))
			{
				items.Add(new BrowserElement(page, frame, item));
			}
			return new BrowserElementCollection(items);
		}
	}

	/// <summary>
	/// A list of browser elements as an MSHTML collection.
	/// </summary>
	public class BrowserElementCollection : IHTMLElementCollection
	{
		readonly List<BrowserElement> items;

		/// <summary>
		/// The collection of items.
		/// </summary>
		internal BrowserElementCollection(List<BrowserElement> items)
		{
			this.items = items;
		}

		/// <summary>
		/// The number of elements.
		/// </summary>
		public int length
		{
			get { return items.Count; }
		}

		/// <summary>
		/// The element at the position name.
		/// </summary>
		public object item(object name, object index)
		{
			return items[Convert.ToInt32(name)];
		}
	}

	/// <summary>
	/// The document of a page's window as an MSHTML document.
	/// </summary>
	public class BrowserDocument : IHTMLDocument2
	{
		readonly Page page;

		/// <summary>
		/// The document of page's window.
		/// </summary>
		internal BrowserDocument(Page page)
		{
			this.page = page;
		}

		/// <summary>
		/// Replaces the document's body, or frameset, by an empty body.
		/// </summary>
		public void clear()
		{
			page.Run(null, "document.documentElement.replaceChild(document.createElement('body'),document.body);");
		}

		/// <summary>
		/// Adds the texts and a new line to the end of the body.
		/// </summary>
		public void writeln(params object[] psarray)
		{
			page.Run(null, "document.body.insertAdjacentHTML('beforeend',arguments[0]);", string.Concat(psarray) + "\n");
		}

		/// <summary>
		/// The body element.
		/// </summary>
		public IHTMLElement body
		{
			get { return new BrowserElement(page, null, (IWebElement)page.Run(null, "return document.body;")); }
		}
	}
}
