using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Net.Sockets;
using System.Text.RegularExpressions;
using System.Threading;

/// <summary>
/// Starts the demo site through serve.sh on a free loopback port and ends it afterwards; talks to
/// it as a browser would, sending a form's fields back with those the user changed.
/// </summary>
public class Site : IDisposable
{
	readonly Process server;
	readonly HttpClient client = new HttpClient();
	public readonly string Url;

	public Site()
	{
		TcpListener listener = new TcpListener(IPAddress.Loopback, 0);
		listener.Start();
		int port = ((IPEndPoint)listener.LocalEndpoint).Port;
		listener.Stop();
		Url = "http://127.0.0.1:" + port + "/";
		string script = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../serve.sh"));
		server = Process.Start(new ProcessStartInfo("bash", script + " " + port) { UseShellExecute = false });
		for( int i = 0; i < 120; i++ )
		{
			try
			{
				if( client.GetAsync(Url + "FAQ.aspx").Result.StatusCode == HttpStatusCode.OK )
					return;
			}
			catch( AggregateException )
			{
			}
			Thread.Sleep(500);
		}
		throw new Exception("The site did not start.");
	}

	public void Dispose()
	{
		Process.Start("kill", "-TERM " + server.Id).WaitForExit();
		server.WaitForExit(10000);
	}

	public HttpResponseMessage Response(string path)
	{
		return client.GetAsync(Url + path).Result;
	}

	public string Get(string path)
	{
		HttpResponseMessage response = Response(path);
		Assert(response.StatusCode == HttpStatusCode.OK, path + " gave " + response.StatusCode);
		return response.Content.ReadAsStringAsync().Result;
	}

	/// <summary>
	/// Posts the page's form: its hidden fields, checked boxes and selected options, then the
	/// changes (a null value leaves the field out).
	/// </summary>
	public string Post(string path, string page, params string[] changes)
	{
		Dictionary<string, string> fields = new Dictionary<string, string>();
		foreach( Match input in Regex.Matches(page, "<input [^>]*>") )
		{
			string name = Attribute(input.Value, "name"), type = Attribute(input.Value, "type");
			if( name != null && (type == "hidden" || type == "checkbox" && input.Value.Contains("checked")) )
				fields[name] = Attribute(input.Value, "value") ?? "on";
		}
		foreach( Match select in Regex.Matches(page, "<select name=\"([^\"]+)\"[\\s\\S]*?selected=\"selected\" value=\"([^\"]*)\"") )
			fields[select.Groups[1].Value] = select.Groups[2].Value;
		for( int i = 0; i < changes.Length; i += 2 )
			if( changes[i + 1] == null )
				fields.Remove(changes[i]);
			else
				fields[changes[i]] = changes[i + 1];
		HttpResponseMessage response = client.PostAsync(Url + path, new FormUrlEncodedContent(fields)).Result;
		string html = response.Content.ReadAsStringAsync().Result;
		Assert(response.StatusCode == HttpStatusCode.OK, path + " post gave " + response.StatusCode + html);
		return html;
	}

	public static string Attribute(string tag, string name)
	{
		Match match = Regex.Match(tag, " " + name + "=\"([^\"]*)\"");
		return match.Success ? WebUtility.HtmlDecode(match.Groups[1].Value) : null;
	}

	/// <summary>The full name of the form field whose name ends with the given ID.</summary>
	public static string Field(string page, string id)
	{
		return Regex.Match(page, "name=\"([^\"]*\\$" + Regex.Escape(id) + ")\"").Groups[1].Value;
	}

	/// <summary>The tree's posted state with the flags of the node at each key path changed.</summary>
	public static string TreeState(string page, string tree, params string[] keyPathsAndFlags)
	{
		string field = Field(page, tree);
		string state = Attribute(Regex.Match(page, "<input [^>]*name=\"" + Regex.Escape(field) + "\"[^>]*>").Value, "value");
		List<string> entries = state.Split('|').ToList();
		for( int i = 0; i < keyPathsAndFlags.Length; i += 2 )
		{
			string path = NodePath(page, keyPathsAndFlags[i].Split('/'));
			entries[entries.FindIndex(e => e.StartsWith(path + ":"))] = path + ":" + keyPathsAndFlags[i + 1];
		}
		return string.Join("|", entries);
	}

	/// <summary>The index path (data-p) of the rendered node at that key path.</summary>
	public static string NodePath(string page, string[] keys)
	{
		string path = null;
		foreach( string key in keys )
			path = Regex.Match(page, "data-p=\"(" + (path == null ? "" : Regex.Escape(path) + "\\.") + "\\d+)\" data-k=\"" + Regex.Escape(key) + "\"").Groups[1].Value;
		return path;
	}

	/// <summary>The rendered node at that key path, up to its text.</summary>
	public static string Node(string page, params string[] keys)
	{
		return Regex.Match(page, "<div class=\"ftvN[^\"]*\" data-p=\"" + Regex.Escape(NodePath(page, keys)) + "\"[\\s\\S]*?</span>[\\s\\S]*?</span>").Value;
	}

	static void Assert(bool condition, string message)
	{
		if( !condition )
			throw new Exception(message);
	}
}
