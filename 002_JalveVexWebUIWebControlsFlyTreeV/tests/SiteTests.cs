/*
 * Drives the demo site over HTTP and checks the raw HTML it returns. All tests in the class share
 * one Site fixture, so the server process starts once for the class. A test reads a page with Get,
 * then uses Post to send back that page's hidden fields, checked boxes and selected options
 * together with its own changes. View state therefore carries over from one step to the next. Tree
 * changes are made by rewriting the tree's hidden state field through Site.TreeState. Checks are
 * substring or regex matches.
 */
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;
using System.Xml.Linq;
using Xunit;

/// <summary>Each job of the demo site over HTTP, as a browser uses it.</summary>
public class SiteTests : IClassFixture<Site>
{
	readonly Site site;

	public SiteTests(Site site)
	{
		this.site = site;
	}

	/// <summary>
	/// Requires the menu cell whose id ends in "_" plus the name to carry the selected class, and
	/// that class to appear exactly once on the page. A second marked entry fails the check.
	/// </summary>
	static void AssertMenuSelected(string page, string cell)
	{
		Assert.Matches("<td id=\"[^\"]*_" + cell + "\" class=\"vMenuItem_Selected\">", page);
		Assert.Single(Regex.Matches(page, "vMenuItem_Selected\"").Cast<Match>());
	}

	[Fact]
	public void OverviewPreloadsEveryImageUnderTheClientRuntimePath()
	{
		string page = site.Get("TreeView.aspx");
		AssertMenuSelected(page, "Overview");
		// Takes the preload div's inner HTML and collects every img src inside it.
		string[] images = Regex.Matches(Regex.Match(page, "<div id=\"dPreload\"[^>]*>(.*?)</div>").Groups[1].Value, "<img src='([^']+)' width='1' height='1' border='0'>")
			.Cast<Match>().Select(m => m.Groups[1].Value).ToArray();
		// The count includes repeats; the loop below fetches each distinct URL only once.
		Assert.Equal(62, images.Length);
		foreach( string image in images.Distinct() )
		{
			Assert.StartsWith("FlyTreeView_Client_3_6_0_0/", image);
			// The served content type proves each path resolves to a real GIF.
			Assert.Equal("image/gif", site.Response(image).Content.Headers.ContentType.MediaType);
		}
	}

	[Theory]
	[InlineData("FAQ")]
	[InlineData("Download")]
	[InlineData("Support")]
	public void PageMarksItsOwnMenuEntry(string name)
	{
		AssertMenuSelected(site.Get(name + ".aspx"), name);
	}

	[Fact]
	public void DemoHostLoadsTheNamedDemo()
	{
		string page = site.Get("demos.aspx?demo=program_xml");
		AssertMenuSelected(page, "Demos");
		Assert.Contains("<li id=\"demos_program_xml\" style=\"BACKGROUND-COLOR:#cccccc;\">", page);
		// Only one BACKGROUND-COLOR on the page means only the chosen demo entry is highlighted.
		Assert.Single(Regex.Matches(page, "BACKGROUND-COLOR").Cast<Match>());
		Assert.Contains("<span id=\"lbDemoTitle\"> : XML Sources</span>", page);
		Assert.Contains("<title>FlyTreeView : XML Sources</title>", page);
	}

	[Theory]
	[InlineData("Office2003", "Office 2003 Style", "office2003")]
	[InlineData("Classic", "Classic Style", "classic")]
	[InlineData("WinXP", "Windows XP Style", "winxp")]
	[InlineData("Default", "Default Style", "default")]
	[InlineData("Iconless", "Iconless Style", null)]
	[InlineData("Night", "Night Style", "night")]
	[InlineData("MSDN", "MSDN Style", "msdn")]
	public void StyleAppliesByLinkAndByTheStyleList(string format, string title, string iconSet)
	{
		string byLink = site.Get("demos.aspx?Default=" + format);
		// The list path starts from a page in a different style: Night, or Classic when the tested
		// format is Night. This way the post must really change the style.
		string other = site.Get("demos.aspx?Default=" + (format == "Night" ? "Classic" : "Night"));
		// Posts the style list as __EVENTTARGET with the new value, as an auto-posting drop-down
		// would.
		string byList = site.Post("demos.aspx", other, "__EVENTTARGET", Site.Field(other, "ddlStyle"), Site.Field(other, "ddlStyle"), format);
		foreach( string page in new[] { byLink, byList } )
		{
			Assert.Contains("<title>FlyTreeView : " + title + "</title>", page);
			Assert.Contains("<option selected=\"selected\" value=\"" + format + "\">", page);
			// The Iconless style highlights no entry, and a failed Match yields "".
			Assert.Equal(format == "Iconless" ? "" : "demos_style_" + format.ToLower(), Regex.Match(page, "id=\"(\\w+)\" style=\"BACKGROUND-COLOR").Groups[1].Value);
			Assert.True(Regex.Matches(page, "BACKGROUND-COLOR").Count <= 1);
			string tree = Regex.Match(page, "<div id=\"[^\"]*_FTV\"[\\s\\S]*").Value;
			// With a null icon set the searched text is "iconsets//dot.gif", which must not
			// appear.
			Assert.Equal(iconSet != null, tree.Contains("iconsets/" + iconSet + "/dot.gif"));
			Assert.Equal(format == "Office2003", tree.Contains("data-k=\"Inbox\""));
			Assert.Equal(format != "Office2003", tree.Contains("data-k=\"usr\""));
			// The match runs to the end of the tree's opening tag, so both routes must give that
			// whole tag the same value, not only the class.
			Assert.Equal(Regex.Match(byLink, "class=\"ftv[^>]*").Value, Regex.Match(page, "class=\"ftv[^>]*").Value);
		}
		Assert.NotEqual(Regex.Match(byLink, "class=\"ftv[^>]*").Value, Regex.Match(other, "class=\"ftv[^>]*").Value);
	}

	[Fact]
	public void StyleCheckBoxesSetLinesAndFade()
	{
		string page = site.Get("demos.aspx?Default=MSDN");
		Assert.Contains("class=\"ftv\"", page);
		// "on" is what a browser posts for a ticked box.
		page = site.Post("demos.aspx", page, Site.Field(page, "chbShowLines"), "on", Site.Field(page, "chbUseFadeEffect"), "on");
		Assert.Contains("class=\"ftv ftvLines ftvFade\"", page);
		// A null value drops the field, as an unticked box is not posted. Post re-sends the
		// still-checked fade box from the page.
		page = site.Post("demos.aspx", page, Site.Field(page, "chbShowLines"), null);
		Assert.Contains("class=\"ftv ftvFade\"", page);
	}

	[Theory]
	[InlineData("style_combined", "Combining Styles")]
	[InlineData("behavior_client_behaviors", "Client Behaviors")]
	[InlineData("program_client_events", "Client Events")]
	[InlineData("program_advanced_dom", "Client Object Model")]
	[InlineData("program_client_sample1", "Client Model Sample")]
	[InlineData("program_draganddrop", "Drag-and-Drop")]
	[InlineData("behavior_keyboard", "Keyboard Navigation")]
	public void DemoOpensWithItsTreeAndKeepsItOnPostback(string demo, string title)
	{
		string page = site.Get("demos.aspx?demo=" + demo);
		Assert.Contains("<title>FlyTreeView : " + title + "</title>", page);
		// Each TreeState flag string replaces the node's whole entry. Here "e" leaves music
		// expanded but unchecked and unselected, and "c" only checks docs/reports.
		page = site.Post("demos.aspx?demo=" + demo, page, Site.Field(page, "FTV"), Site.TreeState(page, "FTV", "music", "e", "docs/reports", "c"));
		Assert.Contains("<title>FlyTreeView : " + title + "</title>", page);
		// data-p "1" places music as the second root node.
		Assert.Contains("class=\"ftvN ftvOpen\" data-p=\"1\" data-k=\"music\"", page);
		Assert.Contains("checked=\"checked\"", Site.Node(page, "docs", "reports"));
	}

	[Fact]
	public void ServerEventsReportEachChangeAndTheSelection()
	{
		string page = site.Get("demos.aspx?demo=program_server_events");
		page = site.Post("demos.aspx?demo=program_server_events", page, Site.Field(page, "FTV"), Site.TreeState(page, "FTV", "music", "e", "music/jazz", "s", "docs/reports", "c"));
		// Nothing was selected before, so the old key list is reported as empty.
		Assert.Contains("<br>Old key list:</b> [empty]<br> <b>New key list:</b> music\\jazz", page);
		// The expected text follows the order of entries in the posted state, which is render
		// order.
		Assert.Contains("<br> Checked : docs\\reports<br> Expanded : music<", page);
		Assert.Contains("<b>Selected node key: </b>music\\jazz", page);
		Assert.Contains("ftvX ftvSel", Site.Node(page, "music", "jazz"));
		// Clears the flags on music and jazz, which collapses music and drops the old selection,
		// and marks docs expanded and selected.
		page = site.Post("demos.aspx?demo=program_server_events", page, Site.Field(page, "FTV"), Site.TreeState(page, "FTV", "music", "", "music/jazz", "", "docs", "es"));
		Assert.Contains("<br>Old key list:</b> music\\jazz<br> <b>New key list:</b> docs", page);
		Assert.Contains("<br> Expanded : music<br> Collapsed : music</span>", page);
	}

	[Fact]
	public void NodeThatPostsBackOnCheckDoesSo()
	{
		string page = site.Get("demos.aspx?demo=behavior_postback_options");
		Assert.Contains("data-pb=\"1\"", Site.Node(page, "docs", "reports", "q2"));
		Assert.DoesNotContain("data-pb", Site.Node(page, "docs", "reports", "q1"));
		page = site.Post("demos.aspx?demo=behavior_postback_options", page, Site.Field(page, "FTV"), Site.TreeState(page, "FTV", "docs/reports/q2", "c"));
		Assert.Contains("checked=\"checked\"", Site.Node(page, "docs", "reports", "q2"));
	}

	[Fact]
	public void DataBindingMakesANodeOfEachRow()
	{
		string page = site.Get("demos.aspx?demo=program_data_binding");
		// The second pass repeats the checks after a post-back with no changes. This shows the
		// bound nodes survive through view state.
		for( int i = 0; i < 2; i++ )
		{
			Assert.Contains("Child Node Text", Site.Node(page, "node1", "child node"));
			Assert.Contains("type=\"checkbox\"", Site.Node(page, "node1", "child node"));
			Assert.Contains("type=\"checkbox\"", Site.Node(page, "Node with checkbox"));
			Assert.Contains("data-pb=\"1\"", Site.Node(page, "Node with checkbox"));
			Assert.DoesNotContain("checkbox", Site.Node(page, "node1"));
			Assert.Contains("Node21 Text", Site.Node(page, "node2"));
			page = site.Post("demos.aspx?demo=program_data_binding", page);
		}
	}

	[Fact]
	public void FlyNodeSetDemoLoadsFoldersAndTheirChildrenOnExpand()
	{
		string page = site.Get("demos.aspx?demo=program_flynodeset");
		Assert.Contains("data-src=\"1\"", Site.Node(page, "usr"));
		// NodePath returns "" when a key is not found, so lib is not rendered before the expand.
		Assert.Equal("", Site.NodePath(page, new[] { "usr", "lib" }));
		// usr has no children yet, so expanding it makes RaisePostDataChangedEvent load its
		// NodeSrc. The children then remove data-src from usr.
		page = site.Post("demos.aspx?demo=program_flynodeset", page, Site.Field(page, "FTV"), Site.TreeState(page, "FTV", "usr", "e"));
		Assert.Contains(">lib</span>", Site.Node(page, "usr", "lib"));
		Assert.DoesNotContain("data-src", Site.Node(page, "usr"));
	}

	[Fact]
	public void XmlDemoLoadsNodesFromAnXmlFile()
	{
		string page = site.Get("demos.aspx?demo=program_xml");
		Assert.Contains("title=\"Posts back when checked\"", Site.Node(page, "docs", "reports", "q2"));
		Assert.Contains("data-ns=\"1\"", Site.Node(page, "docs", "letters"));
	}

	[Fact]
	public void ContextMenuItemPostsBackWithTheNodeKeyPath()
	{
		string page = site.Get("demos.aspx?demo=program_context_menu");
		Assert.Contains("data-menu=\"ContextMenu1\"", page);
		Assert.Matches("<div data-k=\"rename\">\\s*Rename\\s*</div>", page);
		// RaisePostBackEvent strips the CRs and splits on line feeds: the item key is "rename" and
		// the node keys are docs and reports.
		page = site.Post("demos.aspx?demo=program_context_menu", page, "__EVENTTARGET", "ContextMenu1", "__EVENTARGUMENT", "rename\r\ndocs\r\nreports");
		Assert.Contains("<b>MenuItemClick event occured:</b><br><b>MenuItemKey: </b> rename<br><b>Node: </b> docs/reports", page);
		Assert.Contains("ftvX ftvSel", Site.Node(page, "docs", "reports"));
	}

	[Fact]
	public void CheckedBoxesStayCheckedAcrossPostbacks()
	{
		string page = site.Get("demos.aspx?demo=program_checkbox");
		// The follow-up post has no changes, so the check survives only through view state.
		page = site.Post("demos.aspx?demo=program_checkbox", page, Site.Field(page, "FTV"), Site.TreeState(page, "FTV", "music/rock", "c"));
		page = site.Post("demos.aspx?demo=program_checkbox", page);
		Assert.Contains("checked=\"checked\"", Site.Node(page, "music", "rock"));
		Assert.DoesNotContain("checked", Site.Node(page, "music", "jazz"));
	}

	[Fact]
	public void FolderNodeSourceListsSubfolders()
	{
		XElement root = XElement.Parse(site.Get("NodeSrc/FileSystem.aspx"));
		string[] keys = root.Elements("TreeNode").Select(n => (string)n.Attribute("Key")).ToArray();
		Assert.Contains("usr", keys);
		// The keys must already come in ordinal order.
		Assert.Equal(keys.OrderBy(k => k, System.StringComparer.Ordinal), keys);
		Assert.Equal("NodeSrc/FileSystem.aspx?folder=%2fusr", (string)root.Elements().Single(n => (string)n.Attribute("Key") == "usr").Attribute("NodeSrc"));
		Assert.Contains("lib", XElement.Parse(site.Get("NodeSrc/FileSystem.aspx?folder=%2fusr")).Elements().Select(n => (string)n.Attribute("Key")));
		// For this folder the test expects exactly one node, whose text starts with red error
		// markup and which cannot be selected.
		XElement error = XElement.Parse(site.Get("NodeSrc/FileSystem.aspx?folder=%2fproc%2f1%2fmap_files")).Elements().Single();
		Assert.StartsWith("<font color=red><b>", (string)error.Attribute("Text"));
		Assert.Equal("False", (string)error.Attribute("CanBeSelected"));
	}

	[Fact]
	public void CodeSnippetShowsEscapedWithMarks()
	{
		string snippet = Regex.Match(site.Get("demos.aspx?demo=program_data_binding"), "<pre>[\\s\\S]*?</pre>").Value;
		// Indents appear as &nbsp; and quotes as &quot;, so the snippet is HTML-escaped.
		Assert.Contains("&nbsp;&nbsp;&nbsp;&nbsp;table.Rows.Add(new object[5] { &quot;child node&quot;", snippet);
		Assert.Contains("<font color=red>// ID =&gt; ParentID links a row to its parent</font>", snippet);
		Assert.Contains("<b>FTV_Bind.DataBind();</b>", snippet);
	}

	[Theory]
	[InlineData("demos.aspx?demo=behavior_handling_events", "Access denied.")]
	[InlineData("demos.aspx?Default=Office", "Unknows predefined format.")]
	public void UnknownDemoOrStyleIsRefused(string path, string message)
	{
		var response = site.Response(path);
		// An unknown demo or format must fail the whole request with this message in the body.
		Assert.Equal(HttpStatusCode.InternalServerError, response.StatusCode);
		Assert.Contains(message, response.Content.ReadAsStringAsync().Result);
	}

	[Theory]
	[InlineData(".")]
	[InlineData("/no/such/folder")]
	public void FolderOutsideTheRootOrMissingFallsBackToTheRoot(string folder)
	{
		// Both "." and a missing folder must produce exactly the root listing.
		Assert.Equal(site.Get("NodeSrc/FileSystem.aspx"), site.Get("NodeSrc/FileSystem.aspx?folder=" + WebUtility.UrlEncode(folder)));
	}
}
