/*
 * Seven ready-made tree looks, each built once as a static read-only instance through the private
 * constructor, so no other formats can be made outside this class. Each instance holds a lines
 * flag, two colours parsed from "#RRGGBB" strings, a font name and point size, and an icon set
 * folder name. ApplyFormat copies all six onto a tree. FlyTreeView reads them later: ShowLines
 * picks the ftvLines class, and IconSet goes into each node's dot.gif path.
 */
using System;
using System.Drawing;
using System.Web.UI.WebControls;

namespace JalveVex.Web.UI.WebControls.FlyTreeView
{
	/// <summary>
	/// A ready look for a tree: lines or none, its colours and font, and the icon set under
	/// ClientRuntimePath + "iconsets/" that its node icons come from.
	/// </summary>
	public class PredefinedFormat
	{
		public static readonly PredefinedFormat Office2003Format = new PredefinedFormat(false, "#F3F7FD", "#15428B", "Tahoma", 8, "office2003");
		public static readonly PredefinedFormat ClassicFormat = new PredefinedFormat(true, "#FFFFFF", "#000000", "Times New Roman", 11, "classic");
		public static readonly PredefinedFormat WinXPFormat = new PredefinedFormat(true, "#FFFFFF", "#000080", "Tahoma", 8, "winxp");
		public static readonly PredefinedFormat DefaultFormat = new PredefinedFormat(true, "#FFFFFF", "#000000", "Arial", 10, "default");
		/// <summary>
		/// A null icon set reaches FlyTreeView.IconSet unchanged, and RenderNodes then writes no
		/// img element for any node.
		/// </summary>
		public static readonly PredefinedFormat IconlessFormat = new PredefinedFormat(false, "#FFFFFF", "#333333", "Verdana", 9, null);
		public static readonly PredefinedFormat NightFormat = new PredefinedFormat(true, "#1C1C3A", "#E0E0FF", "Verdana", 9, "night");
		public static readonly PredefinedFormat MSDNFormat = new PredefinedFormat(false, "#F1F1F1", "#003399", "Verdana", 8, "msdn");

		private readonly bool showLines;
		private readonly Color backColor, foreColor;
		private readonly string fontName, iconSet;
		private readonly int fontSize;

		/// <summary>
		/// The colours are parsed here, during type initialization, so a malformed colour string
		/// fails when the class is first used rather than when a format is applied.
		/// </summary>
		private PredefinedFormat(bool showLines, string backColor, string foreColor, string fontName, int fontSize, string iconSet)
		{
			this.showLines = showLines;
			this.backColor = ColorTranslator.FromHtml(backColor);
			this.foreColor = ColorTranslator.FromHtml(foreColor);
			this.fontName = fontName;
			this.fontSize = fontSize;
			this.iconSet = iconSet;
		}

		/// <summary>
		/// Every setting is overwritten, so a second call fully replaces the first format. Font
		/// size 8 becomes FontUnit.Point(8), that is "8pt".
		/// </summary>
		public void ApplyFormat(FlyTreeView flyTreeView)
		{
			flyTreeView.ShowLines = showLines;
			flyTreeView.BackColor = backColor;
			flyTreeView.ForeColor = foreColor;
			flyTreeView.Font.Name = fontName;
			flyTreeView.Font.Size = FontUnit.Point(fontSize);
			flyTreeView.IconSet = iconSet;
		}
	}
}
