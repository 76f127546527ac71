// Stand-in for the demo web site's server: static pages from pages/ and the pages that compute.
using System.Net;
using System.Text;
using Microsoft.AspNetCore.StaticFiles;
using Microsoft.Extensions.FileProviders;

/// <summary>The demo web site stand-in, served under both site prefixes.</summary>
public static class Program
{
	/// <summary>Saved customers, oldest first; lock it to use it.</summary>
	static readonly List<(int Id, string LastName)> Customers = new();

	/// <summary>Folder that uploaded files are saved into.</summary>
	static string UploadFolder = "";

	/// <summary>Starts the site.</summary>
	public static void Main(string[] args)
	{
		var app = WebApplication.Create(args);
		UploadFolder = Path.Combine(app.Environment.ContentRootPath, app.Configuration["UploadFolder"] ?? "uploads");
		var types = new FileExtensionContentTypeProvider();
		types.Mappings[".asp"] = types.Mappings[".htm"] = "text/html; charset=utf-8";
		types.Mappings[".csv"] = "text/csv; charset=utf-8";
		var pages = new PhysicalFileProvider(Path.Combine(app.Environment.ContentRootPath, "pages"));
		foreach (var prefix in new[] { "/TelreTia.net/demo", "/webtest.example/demo" })
		{
			app.UseStaticFiles(new StaticFileOptions { FileProvider = pages, RequestPath = prefix, ContentTypeProvider = types });
			var g = app.MapGroup(prefix);
			g.Map("/demo1_addcustomerdialog.asp", AddCustomer);
			g.Map("/MsgBox.asp", (HttpRequest r) => Html($"<input id=\"CustomerID\" name=\"CustomerID\" value=\"{E(r.Query["CustomerID"])}\"> <button id=\"OK\" onclick=\"location.href = 'demo1_home.asp'\">OK</button>"));
			g.Map("/demo1_CustomerFound.asp", CustomerFound);
			g.Map("/mapdemo2.asp", (HttpRequest r) => Html($"<input id=\"txtResult\" value=\"{E(r.Query["area"])}\">"));
			g.Map("/PostOutPut.asp", PostOutPut);
			g.Map("/ToFileSystem.asp", ToFileSystem);
			g.Map("/UniCodeDemo.asp", UniCodeDemo);
		}
		app.Run();
	}

	/// <summary>HTML-encodes a value echoed back to the browser.</summary>
	static string E(string? s) => WebUtility.HtmlEncode(s ?? "");

	/// <summary>Wraps a body in a UTF-8 HTML page.</summary>
	static IResult Html(string body) => Results.Content($"<html><body>{body}</body></html>", "text/html; charset=utf-8");

	/// <summary>The posted form fields, or none when the request carries no form.</summary>
	static async Task<IFormCollection> Fields(HttpRequest r) => r.HasFormContentType ? await r.ReadFormAsync() : FormCollection.Empty;

	/// <summary>The add-customer form: checks a post, then saves and redirects or shows the form again.</summary>
	static async Task<IResult> AddCustomer(HttpRequest r)
	{
		var f = await Fields(r);
		string message = "", script = "";
		if (HttpMethods.IsPost(r.Method))
		{
			if (string.IsNullOrWhiteSpace(f["_LastName"]))
			{
				message = "1001-Last Name cannot be blank.";
			}
			else if (string.IsNullOrWhiteSpace(f["_FirstName"]))
			{
				message = "1001-First Name cannot be blank.";
			}
			else if (!f["_EMail"].ToString().Contains('@'))
			{
				script = "<script>alert(\"1000-Invalid email\");</script>";
			}
			else
			{
				int id;
				lock (Customers)
				{
					id = Customers.Count + 1;
					Customers.Add((id, f["_LastName"].ToString()));
				}
				return Results.Redirect("MsgBox.asp?CustomerID=" + id);
			}
		}
		var h = new StringBuilder("<form method=\"post\" action=\"demo1_addcustomerdialog.asp\">");
		foreach (var n in new[] { "_LastName", "_FirstName", "_MiddleName", "_EMail", "_Address", "_City", "_Zip", "_State" })
		{
			h.Append($"{n[1..]}: <input id=\"{n}\" name=\"{n}\" value=\"{E(f[n])}\"><br>");
		}
		h.Append("Country: <select id=\"_Country\" name=\"_Country\">");
		foreach (var c in new[] { "US", "CA", "FR" })
		{
			h.Append($"<option{(f["_Country"] == c ? " selected" : "")}>{c}</option>");
		}
		h.Append("</select><br>Type:");
		foreach (var t in new[] { "TypeA", "TypeB" })
		{
			h.Append($" <input type=\"radio\" name=\"_CustomerType\" value=\"{t}\"{(f["_CustomerType"] == t ? " checked" : "")}>{t}");
		}
		h.Append($"<br>Tax exempt: <input type=\"checkbox\" id=\"_TaxExempt\" name=\"_TaxExempt\"{(f.ContainsKey("_TaxExempt") ? " checked" : "")}><br>");
		h.Append($"<input type=\"submit\" id=\"butOK\" name=\"butOK\" value=\"OK\"> <span id=\"UserMessage\">{message}</span></form>{script}");
		return Html(h.ToString());
	}

	/// <summary>Shows the newest saved customer whose last name is _ClientID.</summary>
	static async Task<IResult> CustomerFound(HttpRequest r)
	{
		var f = await Fields(r);
		string name = (f.ContainsKey("_ClientID") ? f["_ClientID"] : r.Query["_ClientID"]).ToString();
		int id;
		lock (Customers)
		{
			id = Customers.LastOrDefault(c => c.LastName == name).Id;
		}
		return Html(id == 0
			? $"<p>No customer was found for the name {E(name)}.</p>"
			: $"<span id=\"CustomerName\">{E(name)}</span> <input id=\"CustomerID\" value=\"{id}\"> <button id=\"OKButton\" onclick=\"location.href = 'demo1_home.asp'\">OK</button>");
	}

	/// <summary>Lists each posted field's name and value.</summary>
	static async Task<IResult> PostOutPut(HttpRequest r)
	{
		var h = new StringBuilder("<table border=\"1\">");
		foreach (var p in await Fields(r))
		{
			h.Append($"<tr><td>{E(p.Key)}</td><td>{E(p.Value)}</td></tr>");
		}
		return Html(h.Append("</table>").ToString());
	}

	/// <summary>Saves the uploaded file under its own name and shows its name and size.</summary>
	static async Task<IResult> ToFileSystem(HttpRequest r)
	{
		var file = (await Fields(r)).Files.GetFile("FileUpLoadTextBox");
		string name = Path.GetFileName((file?.FileName ?? "").Replace('\\', '/'));
		if (file == null || name is "" or "." or "..")
		{
			return Html("<p>No file was uploaded.</p>");
		}
		Directory.CreateDirectory(UploadFolder);
		using (var s = File.Create(Path.Combine(UploadFolder, name)))
		{
			await file.CopyToAsync(s);
		}
		return Html($"<p>Saved <span id=\"FileName\">{E(name)}</span>, <span id=\"FileSize\">{file.Length}</span> bytes.</p>");
	}

	/// <summary>Links and a list of four languages; shows the Language of the request.</summary>
	static IResult UniCodeDemo(HttpRequest r)
	{
		string[] words = { "日本語", "Español", "Français", "עברית" };
		var h = new StringBuilder();
		foreach (var w in words)
		{
			h.Append($"<a id=\"{w}\" href=\"UniCodeDemo.asp?Language={Uri.EscapeDataString(w)}\">{w}</a> ");
		}
		h.Append($"<p><input id=\"Language\" name=\"Language\" value=\"{E(r.Query["Language"])}\"></p>");
		h.Append("<select id=\"ListBoxLanguage\" onchange=\"document.getElementById('Language').value = this.value\">");
		foreach (var w in words)
		{
			h.Append($"<option value=\"{w}\">{w}</option>");
		}
		return Html(h.Append("</select>").ToString());
	}
}
