/*
 * Converts a FormattedText node tree into an IGFormattedTextDocument by walking it with the base
 * visitor and writing the text of each text and line-break node into the document's text buffer. A
 * stack of open elements decides where each new paragraph or run is attached. Entering an element
 * records its start offset in the buffer, and exiting records its length, so elements must be
 * exited in the reverse order they were entered. Each paragraph takes its alignment and text
 * settings from its source node, and each run takes its own resolved settings.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Text;

namespace Infragistics.Win.UltraWinSpreadsheet
{
    using Infragistics.Controls.Grids.Core;
    using Infragistics.Documents.Excel;
    using Infragistics.Win.FormattedLinkLabel;

	/// <summary>
	/// Visitor, which builds Infragistics.Controls.Grids.Core.IGFormattedTextDocument.
	/// </summary>
	internal class FormattedTextToIGFormattedDocumentVisitor : FormattedTextVisitor
	{
		internal readonly IGFormattedTextDocument Document;
		/// <summary>
		/// Open elements, innermost on top; the top element is the parent of the next element added
		/// and is cast to a span when a child is added to it.
		/// </summary>
		private Stack<IGFormattedTextElement> _runs;
		/// <summary>
		/// This is the document's own Text builder, so appending here writes straight into the
		/// document, and every Start and Length is an offset into it.
		/// </summary>
		private StringBuilder _sb;
		private LinkEditorInfo	linkEditorInfo;
		private Font			baseFont;
		private double			zoomLevel;

		/// <summary>
		/// The link editor info, base font and zoom level are kept for resolving each node's
		/// appearance and converting font sizes.
		/// </summary>
		internal FormattedTextToIGFormattedDocumentVisitor(LinkEditorInfo linkEditorInfo, Font baseFont, double zoomLevel)
		{
			this.linkEditorInfo = linkEditorInfo;
			this.baseFont = baseFont;
			this.zoomLevel = zoomLevel;

			this.Document = new IGFormattedTextDocument();
			_runs = new Stack<IGFormattedTextElement>();
			_sb = this.Document.Text;
		}

		//FT: always exists explicitly defined paragraph
		protected override void VisitNodeRoot(NodeRoot nodeRoot)
		{
			bool firstIsParagraph = nodeRoot.ChildNodes.First() is NodeParagraph;
			if (!firstIsParagraph) //if not exists explicitly defined paragraph, add extra paragraph
			{
				var extraParagraph = new IGFormattedTextParagraph();
				// The extra paragraph is entered before the children are visited, so everything in
				// the root, including any paragraphs, is nested inside it.
				EnterElement(extraParagraph);
				Document.Children.Add(extraParagraph);
				base.VisitNodeRoot(nodeRoot);
				ExitElement(extraParagraph);
			}
			else
			{
				base.VisitNodeRoot(nodeRoot);
				// Paragraphs opened by ProcessTextNode for loose text stay on the stack; this
				// closes them so their lengths run to the end of the text.
				while (_runs.Count > 0)
					ExitElement(_runs.Peek());
			}
		}

		protected override void VisitNodeText(NodeText nodeText) 
		{
			ProcessTextNode(nodeText);
		}

		protected override void VisitNodeBreakLine(NodeBreakLine nodeBreakLine) 
		{
			ProcessTextNode(nodeBreakLine);
		}

		protected override void VisitNodeParagraph(NodeParagraph nodeParagraph) 
		{
			// The paragraph is attached to the current parent before it is pushed, so it is not
			// its own parent.
			IGFormattedTextParagraph igParagraph = AddToParent(new IGFormattedTextParagraph());

			// Unknown and unlisted values leave the paragraph's default alignment in place.
			switch (nodeParagraph.LineAlignmentResolved)
			{
				case LineAlignment.Left:
					igParagraph.Alignment = HorizontalTextAlignment.Left;
					break;
				case LineAlignment.Center:
					igParagraph.Alignment = HorizontalTextAlignment.Center;
					break;
				case LineAlignment.Right:
					igParagraph.Alignment = HorizontalTextAlignment.Right;
					break;
				case LineAlignment.Justify:
					igParagraph.Alignment = HorizontalTextAlignment.Justified;
					break;
				case LineAlignment.Distributed:
					igParagraph.Alignment = HorizontalTextAlignment.Distributed;
					break;
				case LineAlignment.Unknown:
					break;
					default:
						break;
			}

			InitializeTextSettings(igParagraph.TextSettings, nodeParagraph);

			EnterElement(igParagraph);
			base.VisitNodeParagraph(nodeParagraph);
			ExitElement(igParagraph);
		}

		private T AddToParent<T>(T element) where T : IGFormattedTextElement
		{
			// With no open element, the new element goes to the document's top level.
			if (_runs.Count == 0)
			{
				Document.Children.Add(element as IGFormattedTextParagraph);
				return element;
			}

			IGFormattedTextElement parent = _runs.Peek();
			IGFormattedTextSpan span = (IGFormattedTextSpan)parent;
			span.Children.Add(element as IGFormattedTextElement);

			return element;
		}

		private void EnterElement(IGFormattedTextElement element)
		{
			_runs.Push(element);
			// Example: if the buffer holds 5 characters on entry and "abc" is appended before
			// exit, ExitElement sets Start 5 and Length 3.
			element.Start = _sb.Length;
		}

		private void ExitElement(IGFormattedTextElement element)
		{
			_runs.Pop();
			element.Length = _sb.Length - element.Start;
		}

		/// <summary>
		/// Sets Start and Length from the append itself, matching what the surrounding Enter and
		/// Exit calls record.
		/// </summary>
		private void InitializeTextRun(IGFormattedTextRun run, string text)
		{
			run.Start = _sb.Length;
			_sb.Append(text);
			run.Length = _sb.Length - run.Start;
		}

		private void InitializeTextSettings(IGFormattedTextSettings textSettings, NodeBase node)
		{
			AppearanceData appData = new AppearanceData();
			ResolveAppearanceContext context = new ResolveAppearanceContext(this.linkEditorInfo, baseFont);
			context.flags = AppearancePropFlags.AllRender;
			node.ResolveAppearance(ref appData, ref context);
			if (appData.HasPropertyBeenSet(AppearancePropFlags.FontBold))
				textSettings.Bold = appData.FontData.Bold.ToBool();
			if (appData.HasPropertyBeenSet(AppearancePropFlags.FontItalic))
				textSettings.Italic = appData.FontData.Italic.ToBool();
			UnderlineStyle underlineStyle = UnderlineStyle.Default;
			DefaultableBoolean strikeOut = DefaultableBoolean.Default;
			// Strike-through and underline are always written, unlike bold and italic, which are
			// written only when the resolved appearance set them.
			node.ResolveTextDecoration(out underlineStyle, out strikeOut);

			textSettings.StrikeThrough = strikeOut.ToBool();
			textSettings.UnderlineStyle = underlineStyle.ToFontUnderlineStyle();

			if (appData.HasPropertyBeenSet(AppearancePropFlags.FontName))
				textSettings.Font = appData.FontData.Name;

			if (appData.HasPropertyBeenSet(AppearancePropFlags.FontSize))
			{
				// The point size is converted to twips, taking the zoom level into account.
				double height = appData.FontData.SizeInPoints.ConvertPointsToTwips(zoomLevel);
				textSettings.Height = height;
			}

			switch (node.VerticalAlignmentResolved)
			{
				case VerticalAlignment.Baseline:
					textSettings.SuperSubScript = FontSuperscriptSubscriptStyle.None;
					break;
				case VerticalAlignment.Subscript:
					textSettings.SuperSubScript = FontSuperscriptSubscriptStyle.Subscript;
					break;
				case VerticalAlignment.Superscript:
					textSettings.SuperSubScript = FontSuperscriptSubscriptStyle.Superscript;
					break;
				case VerticalAlignment.Unknown:
					break;
				default:
					break;
			}

			// A non-empty spreadsheet color string takes precedence over any resolved ForeColor.
			if(string.IsNullOrEmpty(node.Spreadsheet_ColorData_Resolved))
			{
				if (appData.HasPropertyBeenSet(AppearancePropFlags.ForeColor))
					textSettings.Foreground = new WorkbookColorInfo(appData.ForeColor);
			}
			else
			{
				string colorData = node.Spreadsheet_ColorData_Resolved;
				textSettings.Foreground = colorData.ParseColorInfo();
			}
		}

		private void ProcessTextNode(NodeInline nodeInline)
		{
			// Text with no open element gets a paragraph that stays open, so later nodes attach to
			// it until VisitNodeRoot closes it.
			if (_runs.Count == 0)
			{
				var extraParagraph = new IGFormattedTextParagraph();
				Document.Children.Add(extraParagraph);
				EnterElement(extraParagraph);
			}
			IGFormattedTextRun run = AddToParent(new IGFormattedTextRun());
			EnterElement(run);
			// The text is appended before the settings are resolved, so the run's offsets do not
			// depend on its formatting.
			InitializeTextRun(run, nodeInline.GetText(true));
			InitializeTextSettings(run.TextSettings, nodeInline);
			ExitElement(run);
		}
	}
}
