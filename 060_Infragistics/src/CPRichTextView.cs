/*
 * Shows and edits text in a WPF RichTextBox while keeping a plain-text form of the content in step
 * with the flow document. SetText turns each CRLF into a LineBreak inside one paragraph, and
 * GetText reads the document back and caches the result until the next change. Two walkers convert
 * between character offsets in that plain text and TextPointers in the document, and each
 * paragraph end or line break counts as two characters. Bold, italic, underline and strikethrough
 * are read from runs into formatting blocks. ApplyRichTextFormattingAndStyling clears every run,
 * then reapplies those blocks together with the styling blocks from ApplyStylingToBlocks. Styling
 * blocks that carry an Action fire when the mouse is pressed and released over the same block.
 */
namespace Infragistics;

using System;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Markup;

public class CPRichTextView : CPTextView
{
	/// <summary>
	/// Text returned by GetText while _isDirty is false; SetText stores its argument here verbatim,
	/// and GetText stores what it reads back from the document.
	/// </summary>
	private string _cachedText = "";
	private RichTextBox? _textBox;
	private TextAlignment _textAlignment;
	/// <summary>
	/// Set by TextChanged and cleared by SetText and GetText; while true, the next GetText call
	/// rebuilds the text from the document instead of using _cachedText.
	/// </summary>
	private bool _isDirty;
	/// <summary>
	/// Formatting blocks whose Offset and Length are in the plain-text coordinates of GetText.
	/// UpdateRichTextFormattingBlocks rebuilds the list from the document runs, and
	/// SetRichTextFormattingBlocks replaces it from outside.
	/// </summary>
	private CPList? _richTextFormattingBlocks = new();
	/// <summary>
	/// Styling blocks last passed to ApplyStylingToBlocks. Setup fills it with an empty list, so
	/// Setup must run before HitTest, HasStylingChanged or ApplyRichTextFormattingAndStyling
	/// enumerate it.
	/// </summary>
	private CPList _currentStyledBlocks;
	/// <summary>
	/// Actionable styling block that was under the pointer at mouse down. Moving off all actionable
	/// blocks, leaving the control or releasing the button clears it.
	/// </summary>
	private CPRichTextStylingBlock? _mouseDownStyleBlock;
	/// <summary>
	/// Callback registered through RegisterRichTextFormattingChanged and invoked at the end of
	/// ToggleTextFormattingInSelection.
	/// </summary>
	private ExecutionBlock _richTextFormattingChangedBlock;

	public CPRichTextView(string contextId) : base(contextId)
	{
	}

	public override void Setup()
	{
		base.Setup();
		// An empty list lets hit testing and the apply pass enumerate styling blocks before any
		// are supplied.
		_currentStyledBlocks = new CPList();
	}

	protected override System.Windows.Controls.Control CreateTextBox()
	{
		FlowDocument doc = new();
		// Zero page padding keeps the document text at the box origin, so it lines up with the
		// position used by LayoutTextBox.
		doc.PagePadding = new Thickness(0); //remove default padding
		_textBox = new RichTextBox(doc);
		_textBox.BorderThickness = new Thickness(0);
		ResourceDictionary resDict = new();
		// An implicit style keyed by the Paragraph type removes the default margin, padding and
		// first-line indent from every paragraph in this box, including paragraphs created later
		// by SetText and TextChanged.
		Style st = new(typeof(Paragraph));
		st.Setters.Add(new Setter(Block.MarginProperty, new Thickness(0)));
		st.Setters.Add(new Setter(Block.PaddingProperty, new Thickness(0)));
		st.Setters.Add(new Setter(Paragraph.TextIndentProperty, 0.0));
		resDict.Add(typeof(Paragraph), st);
		_textBox.Resources = resDict;
		_textBox.TextChanged += this.TextChanged;
		// The caret takes the text colour; CalcLimitedSize assigns it again because the foreground
		// can change after creation.
		_textBox.CaretBrush = _textBox.Foreground;
		return _textBox;
	}

	/// <summary>
	/// Measures the plain text with FormattedText in the box's font, wrapping at limitWidth, and
	/// passes the size to UpdateCalSizes. Only bold and italic from the formatting blocks are
	/// applied, since those change glyph widths; colours and decorations don't affect the
	/// measurement.
	/// </summary>
	protected override void CalcLimitedSize(double limitWidth, double additionalPadding, double padding)
	{
		_textBox!.CaretBrush = _textBox.Foreground;
		var text = GetText();
		FormattedText ft = new(
			text,
			CultureInfo.CurrentCulture,
			FlowDirection.LeftToRight,
			new Typeface(_textBox.FontFamily, _textBox.FontStyle, _textBox.FontWeight, _textBox.FontStretch),
			_textBox.FontSize,
			Brushes.Black // This brush does not matter since we use the geometry of the text.
		)
		{
			Trimming = TextTrimming.None,
			MaxTextWidth = limitWidth
		};

		// Apply rich text formatting to the string, but only to those indexes that truly exist (this should never fail unless there is a mismatch in the text between the model and the UX that has not been synchronized)
		if (!string.IsNullOrEmpty(text))
		{
			// AnyBlockHasFormatting returns false for an empty list or for blocks whose Formats
			// lists are all empty, and the per-block loop is then skipped.
			if (AnyBlockHasFormatting(_richTextFormattingBlocks!))
			{
				int textLength = text.Length;
				foreach (CPRichTextFormattingBlock richTextFormattingBlock in _richTextFormattingBlocks!)
				{
					// Only blocks that end within the text are measured, which keeps
					// SetFontWeight and SetFontStyle inside the text length.
					if (richTextFormattingBlock.Offset + richTextFormattingBlock.Length <= textLength)
					{
						CPList? formats = richTextFormattingBlock.Formats;
						if (formats is not null && formats.Count > 0)
						{
							foreach (string format in formats!)
							{
								if (format == "b")
								{
									ft.SetFontWeight(FontWeights.Bold, richTextFormattingBlock.Offset, richTextFormattingBlock.Length);
								}
								if (format == "i")
								{
									ft.SetFontStyle(FontStyles.Italic, richTextFormattingBlock.Offset, richTextFormattingBlock.Length);
								}
							}
						}
					}
				}
			}
		}

		// We add 9% to the width since kerning for mixed fonts is not calculated correctly with FormattedText. This should round to the nearest point.
		var measureWidth = ft.WidthIncludingTrailingWhitespace * 1.09;
		// Example: a measured width of 57.3 becomes 62.457 after the 9% margin, and the ceiling
		// makes it 63.
		measureWidth = System.Math.Ceiling(measureWidth);
		var measureHeight = ft.Height;

		UpdateCalSizes(measureWidth, measureHeight, limitWidth, padding);
	}

	public override double GetCalculatedHeight()
	{
		// Adds TextBoxPadding above and below. This matches LayoutTextBox, which places the box at
		// y = TextBoxPadding and shortens it by twice that amount.
		return base.GetCalculatedHeight() + (TextBoxPadding * 2);
	}

	protected override void SetupTextBoxProperties()
	{
		base.SetupTextBoxProperties();
		_textBox!.BorderThickness = new Thickness(0);
		// With AcceptsReturn false, Enter does not insert a paragraph break on its own. The
		// handler below decides what Enter does.
		_textBox!.AcceptsReturn = false;
		_textBox!.PreviewKeyDown += (object s, KeyEventArgs e) =>
		{
			// Enter briefly turns on AcceptsReturn so EnterLineBreak can run. That command inserts
			// a LineBreak inside the current paragraph, which keeps the one-paragraph shape that
			// SetText builds. AcceptsReturn is turned off again afterwards.
			if (e.Key == Key.Return)
			{
				_textBox!.AcceptsReturn = true;
				if (EditingCommands.EnterLineBreak.CanExecute(null, _textBox!))
				{
					EditingCommands.EnterLineBreak.Execute(null, _textBox!);
				}
				_textBox!.AcceptsReturn = false;
			}
		};
	}

	protected override void LayoutHintText(CPLabel label, double x, double y, double w, double h)
	{
		// The label is placed at y = TextBoxPadding instead of the given y, so it sits on the same
		// top line as the text box.
		MeasureView(label, x, TextBoxPadding, w, h, 1);
	}

	protected override double AdditionalOffsetPadding
	{
		get
		{
			//Add a little bit of extra padding to the size of field and calc text area.
			//-- This is because the calculated size of the textarea and field is smaller than expected.
			//-- The textarea would otherwise crop large font letters like F and T.
			return 5;
		}
	}
	protected override void LayoutTextBox(System.Windows.Controls.Control textbox, double x, double y, double w, double h)
	{
		// Example: with padding 5, x 10 and w 200, the box is placed at x 5 with width 210, and
		// its height is h minus twice TextBoxPadding.
		var padding = AdditionalOffsetPadding;

		// Add a little bit of padding to the textbox. This is needed to ensure that the textbox doesn't crop the text of the html element at the end of the view
		MeasureView(textbox, x - padding, TextBoxPadding, w + padding + padding, h - (TextBoxPadding * 2), 1);
	}

	protected override bool HasText()
	{
		//in rich text hint text will be shown as text in text box
		return GetText().Length > 0;
	}

	/// <summary>
	/// Rebuilds the document as one Paragraph. Text between CRLF pairs becomes Runs separated by
	/// LineBreaks, and a lone CR or LF stays in the run text. Trace for "ab\r\ncd": the pair at
	/// index 2 emits Run "ab", a LineBreak and an empty Run, and skips index 3. "cd" then collects
	/// in the builder and is written into that pending Run after the loop.
	/// </summary>
	public override void SetText(string text)
	{
		Paragraph para = new();
		para.TextAlignment = _textAlignment;

		int count = text.Length;
		StringBuilder sb = new(text.Length);
		Run? startRun = null;
		for (int i = 0; i < text.Length; i++)
		{
			// The last character can't start a CRLF pair, so it is appended directly and text[i +
			// 1] is never read past the end.
			if (i < count - 1)
			{
				if (text[i] == '\r' && text[i + 1] == '\n')
				{
					if (sb.Length > 0)
					{
						if (startRun is not null)
						{
							startRun.Text = sb.ToString();
						}
						else
						{
							para.Inlines.Add(new Run(sb.ToString()));
						}
						sb.Clear();
					}
					para.Inlines.Add(new LineBreak());
					// The Run is added immediately and filled later, so consecutive CRLFs leave
					// empty Runs between the LineBreaks.
					startRun = new Run();
					para.Inlines.Add(startRun);
					i++;
				}
				else
				{
					sb.Append(text[i]);
				}
			}
			else
			{
				sb.Append(text[i]);
			}
		}
		if (sb.Length > 0)
		{
			if (startRun is not null)
			{
				startRun.Text = sb.ToString();
			}
			else
			{
				para.Inlines.Add(new Run(sb.ToString()));
			}
		}

		// The whole replacement runs inside one BeginChange/EndChange with IgnoreTextChanged set.
		// The cache then takes the input string exactly, so GetText returns it without a round
		// trip through the document.
		IgnoreTextChanged = true;
		_textBox!.BeginChange();
		_textBox.Document.Blocks.Clear();
		_textBox.Document.Blocks.Add(para);
		_textBox.EndChange();
		IgnoreTextChanged = false;
		_isDirty = false;
		_cachedText = text;

		//-update range only if text is empty
		if (text == "")
		{
			var p = CreateTextPointerAtCharOffset(0);
			_textBox.Selection.Select(p, p);
		}
		base.TextChanged();
	}

	/// <summary>
	/// Maps the plain-text range to document pointers, replaces the selected content and puts the
	/// caret after the inserted text. Example: offset 3, length 2 and text "xyz" select 3..5, and
	/// the caret then moves to offset 6. The caret pointer is then converted back into a plain-text
	/// offset and reported as a selection of length zero.
	/// </summary>
	public override void ReplaceText(string replacementText, int replacementOffset, int replacementLength)
	{
		TextPointer? pStart = CreateTextPointerAtCharOffset(replacementOffset);
		TextPointer? pEnd = CreateTextPointerAtCharOffset(replacementOffset + replacementLength);
		_textBox!.Selection.Select(pStart, pEnd);
		_textBox.Selection.Text = replacementText;

		// Place the cursor at the end of the replaced text
		pStart = CreateTextPointerAtCharOffset(replacementOffset + replacementText.Length);
		_textBox!.Selection.Select(pStart, pStart);

		// Notify the base implementation of the change
		base.TextChanged();
		this.NotifiSelectionChanged(this.RawTextOffsetFromDocumentPointer(pStart), 0);
	}

	/// <summary>
	/// Converts a TextPointer into a plain-text offset. It walks forward from ContentStart, adds
	/// each text run's length and two characters at the end of a paragraph or LineBreak, and stops
	/// at the run that holds the target. If the walk reaches ContentEnd without passing the target,
	/// the full count is returned.
	/// </summary>
	private int RawTextOffsetFromDocumentPointer(TextPointer targetPointer)
	{
		TextPointer position = _textBox!.Document.ContentStart, contentEndPointer = _textBox!.Document.ContentEnd;
		int count = 0;
		int paragraphCount = 0;

		string paragraphDelimiter = "\r\n", lineBreakDelimiter = "\r\n";

		// Find the count of all preceding characters before the targetPointer. We're doing this because when the text doesn't start at zero, the characters are indexed within each block/paragraph.

		while (position.CompareTo(contentEndPointer) < 0)
		{
			TextPointerContext ctx = position.GetPointerContext(LogicalDirection.Forward);
			switch (ctx)
			{
				case TextPointerContext.ElementEnd:
					DependencyObject nextBlock = position.GetAdjacentElement(LogicalDirection.Forward);
					Type containingParentType = position.Parent.GetType();
					if (typeof(Paragraph).IsAssignableFrom(containingParentType) || typeof(LineBreak).IsAssignableFrom(containingParentType))
					{
						// An element end past the target means the target was in no text run, so
						// the count so far is its offset.
						if (position.CompareTo(targetPointer) > 0)
						{
							// If we are greater than the target pointer return now and bail out before we do any calculations
							return count;
						}
						if (nextBlock is Paragraph)
						{
							// At a boundary between two paragraphs, the first boundary adds the
							// two delimiter characters only when the following position has
							// content; every later boundary always adds them.
							if (paragraphCount > 0 || position.GetNextContextPosition(LogicalDirection.Forward).GetPointerContext(LogicalDirection.Forward) is not TextPointerContext.None)
							{
								count += paragraphDelimiter.Length;
							}
							paragraphCount++;
						}
						else
						{
							// Ends of LineBreaks, and paragraph ends not followed by a paragraph,
							// always count as two characters.
							count += lineBreakDelimiter.Length;
						}
					}
					break;
				case TextPointerContext.Text:
					int textRunLength = position.GetTextRunLength(LogicalDirection.Forward);
					TextPointer nextTextPointer = position.GetPositionAtOffset(textRunLength, LogicalDirection.Forward);

					// A target inside the run, or exactly at its end, is measured from the run
					// start; inside one text run the symbol offset equals the character offset.
					if (targetPointer.CompareTo(nextTextPointer) <= 0)
					{
						int localOffset = position.GetOffsetToPosition(targetPointer);
						return count + localOffset;
					}
					else
					{
						count += textRunLength;
					}
					break;
			}
			position = position.GetNextContextPosition(LogicalDirection.Forward);
		}
		return count;
	}

	/// <summary>
	/// Stores the alignment so SetText, the empty-text reset in TextChanged and SelectionChanged
	/// reuse it. The alignment is applied to every block through a temporary select-all, and the
	/// selection then collapses to the start.
	/// </summary>
	public override void SetTextAlignment(TextAlignment align)
	{
		_textAlignment = align;
		_label.SetTextAlignment(align);
		_textBox!.SelectAll();
		_textBox.Selection.ApplyPropertyValue(Block.TextAlignmentProperty, align);
		_textBox.Selection.Select(_textBox.Selection.Start, _textBox.Selection.Start);
	}

	public override void MoveCaretToTheEnd()
	{
		_textBox!.CaretPosition = _textBox.Document.ContentEnd;
	}

	/// <summary>
	/// Reports the selection in plain-text offsets. Both ends are clamped to the GetText length,
	/// because the walk can count a delimiter that GetText trims. Example: with text "ab", a
	/// computed 4 becomes 2.
	/// </summary>
	protected override void SelectionChanged()
	{
		int startIndex = RawTextOffsetFromDocumentPointer(_textBox!.Selection.Start);
		int endIndex = RawTextOffsetFromDocumentPointer(_textBox!.Selection.End);
		string text = GetText();
		if (startIndex > text.Length)
		{
			startIndex = text.Length;
		}
		if (endIndex > text.Length)
		{
			endIndex = text.Length;
		}
		//integrator limits the range
		NotifiSelectionChanged(startIndex, endIndex - startIndex);

		// Re-apply the text alignment after '.Select' is called the first time because the alignment is wiped out when selecting text
		_textBox.Selection.ApplyPropertyValue(Block.TextAlignmentProperty, _textAlignment);
	}

	protected override void TextChanged()
	{
		DebugProxy.WriteLine("***TextChanged***");
		// Marks the cache stale before base.TextChanged, which reads GetText, so the base class
		// sees the edited text.
		_isDirty = true;

		// Base class calls GetText()
		base.TextChanged();

		// If the string is empty we need to manually clear the textbox because there can be residual blocks in the document content.
		if (string.IsNullOrEmpty(GetText()))
		{
			IgnoreTextChanged = true;
			// Replacing the blocks with one empty paragraph, with IgnoreTextChanged set, leaves no
			// stray blocks behind and restores the stored alignment.
			_textBox!.BeginChange();
			_textBox.Document.Blocks.Clear();
			_textBox.Document.Blocks.Add(new Paragraph { TextAlignment = _textAlignment });
			_textBox.EndChange();
			IgnoreTextChanged = false;
		}

		// If formatting was toggled we need to re-build the rich text formatting blocks.
		DebugProxy.IncreaseIndentLevel();
		// Reads the current runs back into formatting blocks, so formatting typed or toggled by
		// the user becomes part of _richTextFormattingBlocks.
		UpdateRichTextFormattingBlocks();
		DebugProxy.DecreaseIndentLevel();
	}

	public override string GetText()
	{
		//used a cache so field uses it while rendering and at other places
		if (_isDirty)
		{
			_isDirty = false;
			// TextRange.Text ends each paragraph with CRLF. Only one trailing pair is removed, so
			// a document with Run "ab", a LineBreak and Run "cd" reads "ab\r\ncd\r\n" and yields
			// "ab\r\ncd".
			TextRange rangeOfText = new(_textBox!.Document.ContentStart, _textBox.Document.ContentEnd);
			string text = rangeOfText.Text;
			//WPF somehow considers one more empty line
			if (text.EndsWith("\r\n"))
			{
				text = text.Substring(0, text.Length - 2);
			}

			_cachedText = text;
			return text;
		}
		else
		{
			return _cachedText;
		}
	}

	/// <summary>
	/// Reads the non-public CharOffset property of TextPointer through reflection; here it feeds
	/// only the debug line in ApplyRichTextFormatsToRange.
	/// </summary>
	private int GetCharOffsetOfTextPointer(TextPointer textPointer)
	{
		object value = typeof(TextPointer).GetProperty("CharOffset", BindingFlags.Instance | BindingFlags.NonPublic)!.GetValue(textPointer,
																							   BindingFlags.Instance | BindingFlags.NonPublic, null,
																							   null, null)!;
		return (int)value;
	}

	/// <summary>
	/// Converts a plain-text offset into a TextPointer, the reverse of
	/// RawTextOffsetFromDocumentPointer. Paragraph and LineBreak ends add two and embedded elements
	/// add one. The pointer is placed inside the first run where target &lt; count + run length.
	/// Example with "ab", a LineBreak and "cd": target 1 lands inside "ab", target 4 lands at the
	/// start of "cd", and target 6 falls through to ContentEnd.
	/// </summary>
	private TextPointer CreateTextPointerAtCharOffset(int targetCharOffset, bool ensureInsertionPosition = true)
	{
		const string paragraphDelimiter = "\r\n", lineBreakDelimiter = "\r\n";

		TextPointer position = _textBox!.Document.ContentStart;
		int count = 0;
		bool done = false;

		while (position.CompareTo(_textBox.Document.ContentEnd) < 0)
		{
			TextPointerContext ctx = position.GetPointerContext(LogicalDirection.Forward);
			switch (ctx)
			{
				case TextPointerContext.ElementEnd:
					Type containingParentType = position.Parent.GetType();
					if (typeof(Paragraph).IsAssignableFrom(containingParentType))
					{
						count += paragraphDelimiter.Length;
					}
					else if (typeof(LineBreak).IsAssignableFrom(containingParentType))
					{
						count += lineBreakDelimiter.Length;
					}
					break;
				case TextPointerContext.EmbeddedElement:
					count++;
					break;
				case TextPointerContext.Text:
					int textRunLength = position.GetTextRunLength(LogicalDirection.Forward);
					if (textRunLength > 0)
					{
						if (targetCharOffset < count + textRunLength)
						{
							int localOffset = targetCharOffset - count;
							position = position.GetPositionAtOffset(localOffset);
							done = true;
						}
						else
						{
							count += textRunLength;
						}
					}
					break;
			}
			if (done)
			{
				break;
			}
			position = position.GetNextContextPosition(LogicalDirection.Forward);
		}
		// An offset at or past the last character, or a null result from GetPositionAtOffset,
		// resolves to the end of the document.
		if (!done || position is null)
		{
			position = _textBox.Document.ContentEnd;
		}
		return position;
	}

	public void ApplyStylingToBlocks(CPList blocks)
	{
		DebugProxy.WriteLine("***ApplyStylingToBlocks***");
		// The blocks are rebuilt from the current runs before the apply pass, because
		// ApplyRichTextFormattingAndStyling clears all run formatting first; without this step,
		// formatting the user applied would be lost.
		_currentStyledBlocks = blocks;
		UpdateRichTextFormattingBlocks();
		ApplyRichTextFormattingAndStyling();
	}

	/// <summary>
	/// Compares the blocks pairwise by index, so the same blocks in a different order count as a
	/// change. A different count returns true at once.
	/// </summary>
	private bool HasStylingChanged(CPList newStyledBlocks)
	{
		if (newStyledBlocks.Count != _currentStyledBlocks.Count)
		{
			return true;
		}
		for (int i = 0; i < newStyledBlocks.Count; i++)
		{
			CPRichTextStylingBlock newBlock = (CPRichTextStylingBlock)newStyledBlocks[i];
			CPRichTextStylingBlock oldBlock = (CPRichTextStylingBlock)_currentStyledBlocks[i];
			if (newBlock.Start != oldBlock.Start)
			{
				return true;
			}
			if (newBlock.End != oldBlock.End)
			{
				return true;
			}
			if (newBlock.Bounds != oldBlock.Bounds)
			{
				return true;
			}
			if (newBlock.BackgroundColor != oldBlock.BackgroundColor)
			{
				return true;
			}
			if (newBlock.TextColor != oldBlock.TextColor)
			{
				return true;
			}

			if (newBlock.Underline != oldBlock.Underline)
			{
				return true;
			}

			if (newBlock.Action != oldBlock.Action)
			{
				return true;
			}

			if (newBlock.Bold != oldBlock.Bold)
			{
				return true;
			}
		}
		return false; //no styling changes
	}

	/// <summary>
	/// Returns the first styling block that has an Action and whose inclusive Start..End range
	/// contains the character under the pointer. Example: a block with Start 5 and End 9 matches
	/// positions 5 through 9 but not 10.
	/// </summary>
	private CPRichTextStylingBlock? HitTest(MouseEventArgs e)
	{
		Point pThumb = e.GetPosition(_textBox);
		pThumb.Y += _textBox!.VerticalOffset;
		pThumb.X += _textBox.HorizontalOffset;

		int charPos = GetCharPos(e);
		for (int i = 0; i < _currentStyledBlocks.Count; i++)
		{
			CPRichTextStylingBlock richTextStylingBlock = (CPRichTextStylingBlock)_currentStyledBlocks[i];
			if (richTextStylingBlock.Action is not null && charPos >= richTextStylingBlock.Start && charPos <= richTextStylingBlock.End)
			{
				return richTextStylingBlock;
			}
		}

		return null;
	}

	protected override void OnPreviewMouseDown(MouseButtonEventArgs e)
	{
		base.OnPreviewMouseDown(e);
		// Records the block under the pointer at press; OnPreviewMouseUp fires its action only if
		// the release lands on the same block.
		_mouseDownStyleBlock = HitTest(e);
	}

	protected override void OnMouseMove(MouseEventArgs e)
	{
		base.OnMouseMove(e);
		CPRichTextStylingBlock? hit = HitTest(e);
		if (hit is not null)
		{
			_textBox!.Cursor = Cursors.Hand;
		}
		else
		{
			// Leaving every actionable block cancels the pending click, but moving directly onto
			// another block keeps the record; the release then compares the blocks and fires
			// nothing.
			_mouseDownStyleBlock = null;
			_textBox!.Cursor = Cursors.IBeam;
		}
	}

	protected override void OnMouseLeave(MouseEventArgs e)
	{
		base.OnMouseLeave(e);
		_mouseDownStyleBlock = null;
	}

	protected override void OnPreviewMouseUp(MouseButtonEventArgs e)
	{
		base.OnPreviewMouseUp(e);
		if (_mouseDownStyleBlock is not null)
		{
			CPRichTextStylingBlock? hit = HitTest(e);
			// Reference comparison: the action runs only when press and release resolved to the
			// same block object.
			if (_mouseDownStyleBlock == hit)
			{
				_mouseDownStyleBlock.Action!.Invoke();
			}
			_mouseDownStyleBlock = null;
		}
	}

	/// <summary>
	/// Adds the scroll offsets to the pointer position and, with snapping off, gets a null pointer
	/// away from text, which gives -1. Otherwise the position is the length of the text from the
	/// document start to the pointer, taken from TextRange.Text as GetText reads it.
	/// </summary>
	private int GetCharPos(MouseEventArgs e)
	{
		Point point1 = e.GetPosition(_textBox);
		point1.Y += _textBox!.VerticalOffset;
		point1.X += _textBox.HorizontalOffset;
		TextPointer p = _textBox.GetPositionFromPoint(point1, false);
		if (p is null)
		{
			return -1;
		}
		TextRange range = new(p.DocumentStart, p);
		if (range is null)
		{
			return -1;
		}
		return range.Text.Length;
	}

	/// <summary>
	/// Resets all run formatting with IgnoreTextChanged set, so the resets are not handled as user
	/// edits; it always returns true.
	/// </summary>
	public bool ClearStyling()
	{
		IgnoreTextChanged = true;
		ClearStylingPropertiesOnAllRuns();
		IgnoreTextChanged = false;
		return true;
	}

	/// <summary>
	/// Resets only Runs that sit directly in paragraphs. Colours return to the box's foreground and
	/// background on every run, while weight, style and decorations are reset only on runs that
	/// have text.
	/// </summary>
	private void ClearStylingPropertiesOnAllRuns()
	{
		foreach (Block b in _textBox!.Document.Blocks)
		{
			if (b is Paragraph para)
			{
				InlineCollection inlines = para.Inlines;
				if (inlines.Count == 0)
				{
					continue; //empty line
				}
				foreach (Inline inline in inlines)
				{
					if (inline is Run run)
					{
						run.Foreground = _textBox.Foreground;
						run.Background = _textBox.Background;
						if (!string.IsNullOrEmpty(run.Text))
						{
							run.FontStyle = FontStyles.Normal;
							run.FontWeight = FontWeights.Normal;
							run.TextDecorations = new TextDecorationCollection();
						}
					}
				}
			}
		}
	}

	public override void SelectText(int startIndex, int length)
	{
		SetFocus();
		// An empty selection at the start returns after focusing, and the current selection is
		// left in place.
		if (startIndex == 0 && length == 0)
		{
			return;
		}
		// Create text pointers based on the character offset:
		TextPointer tpStart = CreateTextPointerAtCharOffset(startIndex);
		TextPointer tpEnd = CreateTextPointerAtCharOffset(startIndex + length);
		_textBox!.Selection.Select(tpStart, tpEnd);
	}

	protected override void SetFontFamilyOnField(System.Windows.Media.FontFamily font)
	{
		// Resolve the font's family name to its native font where one is known
		string? extractedFontName = null;

		// Only the first family name is used. If there is none, or the resolver returns null, the
		// given font is kept.
		foreach (var item in font.FamilyNames)
		{
			extractedFontName = item.Value;
			break;
		}

		if (extractedFontName != null)
		{
			FontFamily translatedFont = NativeUIUtility.Utility().ResolveNativeFont(extractedFontName);
			if (translatedFont != null)
			{
				font = translatedFont;
			}
		}

		_field.FontFamily = font;
	}

	public bool GetDoesSelectionContainBoldFormatting()
	{
		TextSelection textSelection = _textBox!.Selection;
		// GetPropertyValue returns UnsetValue when the selection mixes weights, so a partly bold
		// selection reports false.
		if (textSelection.GetPropertyValue(TextElement.FontWeightProperty) == DependencyProperty.UnsetValue) return false;

		return (((FontWeight)textSelection.GetPropertyValue(TextElement.FontWeightProperty)) == System.Windows.FontWeights.Bold);
	}

	public bool GetDoesSelectionContainItalicFormatting()
	{
		TextSelection textSelection = _textBox!.Selection;
		if (textSelection.GetPropertyValue(TextElement.FontStyleProperty) == DependencyProperty.UnsetValue) return false;

		return (((FontStyle)textSelection.GetPropertyValue(TextElement.FontStyleProperty)) == System.Windows.FontStyles.Italic);
	}

	public bool GetDoesSelectionContainUnderlineFormatting()
	{
		// A mixed selection doesn't yield a TextDecorationCollection, so the cast gives null and
		// the result is false.
		TextDecorationCollection? textDecorations = _textBox!.Selection.GetPropertyValue(Inline.TextDecorationsProperty) as TextDecorationCollection;
		return ((textDecorations is not null) && (textDecorations.Contains(System.Windows.TextDecorations.Underline[0])));
	}

	public bool GetDoesSelectionContainStrikethroughFormatting()
	{
		TextDecorationCollection? textDecorations = _textBox!.Selection.GetPropertyValue(Inline.TextDecorationsProperty) as TextDecorationCollection;
		return ((textDecorations is not null) && (textDecorations.Contains(System.Windows.TextDecorations.Strikethrough[0])));
	}

	public void RegisterRichTextFormattingChanged(ExecutionBlock block)
	{
		_richTextFormattingChangedBlock = block;
	}

	/// <summary>
	/// Performs all toggles inside one BeginChange/EndChange. Bold and italic turn on when the
	/// selection is not entirely in that state, so a partly bold selection becomes fully bold.
	/// Decorations are applied only when an underline or strikethrough toggle is requested. They
	/// are built on a copy of the selection's current collection, or on an empty one when
	/// decorations are mixed, so a mixed selection ends up with only the toggled decoration.
	/// </summary>
	public void ToggleTextFormattingInSelection(bool toggleBold, bool toggleItalic, bool toggleUnderline, bool toggleStrikethrough)
	{
		_textBox!.BeginChange();

		TextSelection textSelection = _textBox.Selection;

		if (toggleBold)
		{
			if (!GetDoesSelectionContainBoldFormatting())
			{
				textSelection.ApplyPropertyValue(TextElement.FontWeightProperty, FontWeights.Bold);
			}
			else
			{
				textSelection.ApplyPropertyValue(TextElement.FontWeightProperty, FontWeights.Normal);
			}
		}

		if (toggleItalic)
		{
			if (!GetDoesSelectionContainItalicFormatting())
			{
				textSelection.ApplyPropertyValue(TextElement.FontStyleProperty, FontStyles.Italic);
			}
			else
			{
				textSelection.ApplyPropertyValue(TextElement.FontStyleProperty, FontStyles.Normal);
			}
		}

		TextDecorationCollection? existingDecorations = _textBox.Selection.GetPropertyValue(Inline.TextDecorationsProperty) as TextDecorationCollection;

		TextDecorationCollection? textDecorations = null;
		if (existingDecorations is not null)
		{
			textDecorations = new TextDecorationCollection(existingDecorations);
		}
		else
		{
			textDecorations = new TextDecorationCollection();
		}

		bool didModifyTextDecorationCollection = false;
		if (toggleUnderline)
		{
			ToggleTextDecorationInCollection(textDecorations, System.Windows.TextDecorations.Underline[0]);
			didModifyTextDecorationCollection = true;
		}

		if (toggleStrikethrough)
		{
			ToggleTextDecorationInCollection(textDecorations, System.Windows.TextDecorations.Strikethrough[0]);
			didModifyTextDecorationCollection = true;
		}

		if (didModifyTextDecorationCollection)
		{
			_textBox.Selection.ApplyPropertyValue(Inline.TextDecorationsProperty, textDecorations);
		}

		_textBox.EndChange();

		// Runs after EndChange, so the callback sees the finished document.
		if (_richTextFormattingChangedBlock is not null)
		{
			_richTextFormattingChangedBlock();
		}
	}

	private void ToggleTextDecorationInCollection(TextDecorationCollection textDecorations, TextDecoration textDecoration)
	{
		if (textDecorations.Contains(textDecoration))
		{
			textDecorations.Remove(textDecoration);
		}
		else
		{
			textDecorations.Add(textDecoration);
		}
	}

	public CPList GetRichTextFormattingBlocks()
	{
		// Rebuilds the blocks from the document on every call, so the result reflects the runs at
		// that moment.
		UpdateRichTextFormattingBlocks();
		return _richTextFormattingBlocks!;
	}

	public void SetRichTextFormattingBlocks(CPList blocks)
	{
		// Offsets in the new blocks must use GetText coordinates. The new blocks are applied
		// together with the current styling blocks.
		_richTextFormattingBlocks = blocks;
		ApplyRichTextFormattingAndStyling();
	}

	/// <summary>
	/// Walks the top-level runs of each paragraph and keeps a plain-text offset: a run adds its
	/// length, and a LineBreak, a paragraph end or an empty paragraph adds two. Only runs with at
	/// least one format are stored. Example: bold "ab", a LineBreak and italic "cd" give (0, 2,
	/// "b") and (4, 2, "i"). Inlines other than Run and LineBreak add nothing to the offset.
	/// </summary>
	private void UpdateRichTextFormattingBlocks()
	{
		DebugProxy.WriteLine("***UpdateRichTextFormattingBlocks***");
		_richTextFormattingBlocks = new CPList();

		const string paragraphDelimiter = "\r\n";
		int characterOffset = 0;

		foreach (Block block in _textBox!.Document.Blocks)
		{
			if (block is Paragraph para)
			{
				InlineCollection paragraphInlines = para.Inlines;
				if (paragraphInlines.Count == 0)
				{
					characterOffset += paragraphDelimiter.Length;
					continue; //empty line
				}

				foreach (Inline inline in paragraphInlines)
				{
					if (inline is Run run)
					{
						int analyzedRunTextLength = run.Text.Length;

						string delimitedRunFormatValues = GetFormatsFromRun(run);
						if (!string.IsNullOrEmpty(delimitedRunFormatValues))
						{
							// We only store CPRichTextFormattingBlock's that have formatting applied to spare storage.

							CPRichTextFormattingBlock richTextFormattingBlock = CPRichTextFormattingBlock.Create(characterOffset, analyzedRunTextLength, delimitedRunFormatValues);
							_richTextFormattingBlocks.Add(richTextFormattingBlock);
						}
						characterOffset += analyzedRunTextLength;
					}
					else if (inline is LineBreak lineBreak)
					{
						characterOffset += paragraphDelimiter.Length;
					}
				}
				characterOffset += paragraphDelimiter.Length;
			}
		}
	}

	/// <summary>
	/// Returns false for a null or empty list and true as soon as one block has a non-empty Formats
	/// list.
	/// </summary>
	private bool AnyBlockHasFormatting(CPList blocks)
	{
		bool result = false;
		if (blocks is not null && blocks.Count > 0)
		{
			foreach (CPRichTextFormattingBlock block in blocks)
			{
				if (block.Formats is not null && block.Formats.Count > 0)
				{
					result = true;
					break;
				}
			}
		}
		return result;
	}

	/// <summary>
	/// Example: "" with "b" gives "b", and "b" with "i" and "," gives "b,i".
	/// </summary>
	private string AddStringToDelimitedString(string existingString, string stringToAdd, string delimiter)
	{
		if (existingString.Length > 0)
		{
			existingString += delimiter;
		}
		existingString += stringToAdd;
		return existingString;
	}

	private string GetForegroundFromRun(Run run)
	{
		var foreground = "<default>";
		if (run.Foreground is not null)
		{
			// The cast expects a SolidColorBrush; a null foreground is reported as "<default>".
			foreground = ((System.Windows.Media.SolidColorBrush)run.Foreground).Color.ToString();
		}

		return string.Format("Foreground: '{0}'", foreground);
	}

	/// <summary>
	/// Builds the comma-separated format codes in the fixed order b, i, u, s. Any weight other than
	/// Normal counts as bold, and any style other than Normal counts as italic. Example: a bold,
	/// underlined run gives "b,u".
	/// </summary>
	private string GetFormatsFromRun(Run run)
	{
		string delimitedFormatValues = "";

		var fontWeight = run.FontWeight;
		if (run.FontWeight != FontWeights.Normal)
		{
			delimitedFormatValues = AddStringToDelimitedString(delimitedFormatValues, "b", ",");
		}

		var fontStyle = run.FontStyle;
		if (run.FontStyle != FontStyles.Normal)
		{
			delimitedFormatValues = AddStringToDelimitedString(delimitedFormatValues, "i", ",");
		}

		bool runIsUnderline = false;
		// A decoration matches either as the shared TextDecorations.Underline collection itself or
		// when the run's collection contains its first entry, so combined decorations are detected
		// as well.
		if (run.TextDecorations == System.Windows.TextDecorations.Underline)
		{
			runIsUnderline = true;
		}
		else if (run.TextDecorations is not null && run.TextDecorations.Contains(System.Windows.TextDecorations.Underline[0]))
		{
			runIsUnderline = true;
		}

		if (runIsUnderline)
		{
			delimitedFormatValues = AddStringToDelimitedString(delimitedFormatValues, "u", ",");
		}

		bool runIsStrikethrough = false;
		if (run.TextDecorations == System.Windows.TextDecorations.Strikethrough)
		{
			runIsStrikethrough = true;
		}
		else if (run.TextDecorations is not null && run.TextDecorations.Contains(System.Windows.TextDecorations.Strikethrough[0]))
		{
			runIsStrikethrough = true;
		}

		if (runIsStrikethrough)
		{
			delimitedFormatValues = AddStringToDelimitedString(delimitedFormatValues, "s", ",");
		}

		return delimitedFormatValues;
	}

	/// <summary>
	/// Merges formatting and styling blocks, resets every run through ClearStyling, and reapplies
	/// colours, formats, bold and styling bounds, all within one change with IgnoreTextChanged set.
	/// </summary>
	public void ApplyRichTextFormattingAndStyling()
	{
		DebugProxy.WriteLine("***ApplyRichTextFormattingAndStyling***");
		var combinedRichTextBlocks = CombineRichTextFormattingAndStylingBlocks(_richTextFormattingBlocks!, _currentStyledBlocks!);
		_textBox!.BeginChange();
		ClearStyling();
		if (combinedRichTextBlocks is not null)
		{
			//Should NOT run whatever code is inside the IgnoreTextChanged block immediately after the application of styling.
			//otherwise, if is not super clear why we set this flag in this method... Also if we set this flag in other location
			//would affect the other places being run after the text/format is changed/applied, so we really wanna set the flag
			//before the application of text styling and format, so the changes were made here won't trigger any code
			IgnoreTextChanged = true;

			// We need to iterate in reverse in order to retain the correct offsets in the RichTextFormattingBlocks. This is necessary because we there may be styling blocks that are overlapping
			// regions described in the indexes on RichTextFormattingBlocks.
			for (var i = combinedRichTextBlocks.Count - 1; i >= 0; i--)
			{
				HybridFormattingBlock combinedRichTextBlock = (HybridFormattingBlock)combinedRichTextBlocks[i];

				var pStart = CreateTextPointerAtCharOffset(combinedRichTextBlock.Offset);
				// A block that ends at the last character maps to ContentEnd, through the fallback
				// in CreateTextPointerAtCharOffset.
				var pEnd = CreateTextPointerAtCharOffset(combinedRichTextBlock.Offset + combinedRichTextBlock.Length, false);
				var range = new TextRange(pStart, pEnd);
				// A colour value of 0 means no colour, so that property is left as ClearStyling
				// set it.
				if (combinedRichTextBlock.TextColor != 0)
				{
					range.ApplyPropertyValue(TextElement.ForegroundProperty, new SolidColorBrush(ColorUtility.ConvertToNative(combinedRichTextBlock.TextColor)));
				}

				if (combinedRichTextBlock.BackgroundColor != 0)
				{
					range.ApplyPropertyValue(TextElement.BackgroundProperty, new SolidColorBrush(ColorUtility.ConvertToNative(combinedRichTextBlock.BackgroundColor)));
				}

				if (combinedRichTextBlock.StylingBlock is null)
				{
					ApplyRichTextFormatsToRange(range, combinedRichTextBlock.Formats!);
				}
				else
				{
					// Check to see if the bounds of the block have changed, because we might need to update the field's tool tip.
					Rect startRect = range.Start.GetCharacterRect(LogicalDirection.Forward);
					Rect endRect = range.End.GetCharacterRect(LogicalDirection.Backward);

					// Make sure that the character rects were valid (e.g., newly created control will not have text entered yet and will return rects of Empty
					if (!startRect.IsEmpty && !endRect.IsEmpty)
					{
						// Example: a start rect at X 10 and an end rect at X 40 with width 6 give
						// a width of 36 and the taller of the two heights.
						var width = System.Math.Abs((endRect.X + endRect.Width) - startRect.X);
						var height = System.Math.Max(startRect.Height, endRect.Height);

						combinedRichTextBlock.StylingBlock.Bounds = new System.Windows.Rect(startRect.X, startRect.Y, width, height);
					}

					if (combinedRichTextBlock.StylingBlock.Bold)
					{
						range.ApplyPropertyValue(TextElement.FontWeightProperty, FontWeights.Bold);
					}
				}
			}

			// Alert that this change is applied
			_textBox.EndChange();

			IgnoreTextChanged = false;
		}
	}

	/// <summary>
	/// Formatting blocks come first and styling blocks after, so the reverse loop in
	/// ApplyRichTextFormattingAndStyling handles all styling blocks before any formatting block.
	/// </summary>
	private CPList CombineRichTextFormattingAndStylingBlocks(CPList richTextFormattingBlocks, CPList richTextStylingBlocks)
	{
		CPList combinedRichTextBlocks = new();

		// Create a new unified structure to handle iteration in this method.
		foreach (CPRichTextFormattingBlock richTextFormattingBlock in richTextFormattingBlocks!)
		{
			combinedRichTextBlocks.Add(HybridFormattingBlock.FromCPRichTextFormattingBlock(richTextFormattingBlock));
		}

		foreach (CPRichTextStylingBlock richTextStylingBlock in richTextStylingBlocks!)
		{
			combinedRichTextBlocks.Add(HybridFormattingBlock.FromCPRichTextStylingBlock(richTextStylingBlock));
		}

		return combinedRichTextBlocks;
	}

	/// <summary>
	/// Bold and italic are applied separately. Underline and strikethrough go into one new
	/// collection that replaces the range's decorations, and only when at least one of them is
	/// requested. Example: ["b", "u", "s"] gives bold text with both decorations.
	/// </summary>
	private void ApplyRichTextFormatsToRange(TextRange range, CPList formats)
	{
		if (formats is null)
		{
			return;
		}

		bool applyOverlappingTextDecorations = false;

		if (formats.Contains("b"))
		{
			range.ApplyPropertyValue(TextElement.FontWeightProperty, FontWeights.Bold);
			// Each bold range is logged with its start and end read through
			// GetCharOffsetOfTextPointer.
			DebugProxy.WriteLine("***   APPLYING BOLD TO RANGE  ***  Start: " + GetCharOffsetOfTextPointer(range.Start) + ", End: " + GetCharOffsetOfTextPointer(range.End));
		}

		if (formats.Contains("i"))
		{
			range.ApplyPropertyValue(TextElement.FontStyleProperty, FontStyles.Italic);
		}

		TextDecorationCollection textDecorations = new();

		if (formats.Contains("u"))
		{
			textDecorations.Add(System.Windows.TextDecorations.Underline[0]);
			applyOverlappingTextDecorations = true;
		}

		if (formats.Contains("s"))
		{
			textDecorations.Add(System.Windows.TextDecorations.Strikethrough[0]);
			applyOverlappingTextDecorations = true;
		}

		if (applyOverlappingTextDecorations)
		{
			range.ApplyPropertyValue(Inline.TextDecorationsProperty, textDecorations);
		}
	}

	public override Point TranslatePointOfCursorToView(int cursorPosition, CPViewBase view)
	{
		_ = _textBox!.Document.ContentStart;
		// The point comes from the current caret; the centre of its rect is translated from box
		// coordinates to the view. Example: a rect at (20, 4) with width 0 and height 16 gives
		// (20, 12) before the translation.
		TextPointer caretPosition = _textBox.CaretPosition;
		TextRange caretTextRange = new(caretPosition, caretPosition);
		Rect caretPositionRect = caretTextRange.Start.GetCharacterRect(LogicalDirection.Forward);
		return _textBox.TranslatePoint(new Point(caretPositionRect.X + (caretPositionRect.Width / 2), caretPositionRect.Y + (caretPositionRect.Height / 2)), view);
	}

	public override NativeRect GetCaretRect()
	{
		// The rect is relative to the text box and is narrowed to float for NativeRect.
		TextPointer caretPosition = _textBox!.CaretPosition;
		TextRange caretTextRange = new(caretPosition, caretPosition);
		Rect caretPositionRect = caretTextRange.Start.GetCharacterRect(LogicalDirection.Forward);
		return new NativeRect((float)caretPositionRect.X, (float)caretPositionRect.Y, (float)caretPositionRect.Width, (float)caretPositionRect.Height);
	}

	public override Point TranslatePointOfCurrentCurrsorToView(CPViewBase view)
	{
		// GetOffsetToPosition counts symbols, including element edges, so this number can differ
		// from the plain-text offset used elsewhere.
		int cursorPosition = _textBox!.Document.ContentStart.GetOffsetToPosition(_textBox.CaretPosition);
		return TranslatePointOfCursorToView(cursorPosition, view);
	}

	protected override void OnPasteText(string text)
	{
		// Replaces the selection with the text, then collapses the selection to its end so the
		// caret follows the pasted text.
		_textBox!.Selection.Text = text;
		_textBox.Selection.Select(_textBox.Selection.End, _textBox.Selection.End);
	}
}
