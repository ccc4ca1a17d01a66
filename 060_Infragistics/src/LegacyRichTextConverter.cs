namespace Infragistics
{
	using System;
	using System.Collections.Generic;

	

	/// <summary>
    /// A Class that converts from a legacy rich text context to a RichTextEditorDocument.
	/// Note that this context only supports spans for links. Or more accurately, it only
	/// supports blocks that indicate hrefs. There is no distinction for mentions or other
	/// types of links.
    /// </summary>
    public class LegacyRichTextConverter
	{
		#region Constructor

		/// <summary>
        /// The constructor for LegacyRichTextConverter.
        /// </summary>
        /// <param name="contextId">The Client contextId for the document.</param>
        /// <param name="plainText">The plain text of the document.</param>
        /// <param name="formattingBlocks">The Infragistics.CPList of CPRichTextFormattingBlock objects.
        /// This contains information about any bold/italic/underline contained in the plain text. This
        /// may be null.</param>
        /// <param name="detectors">The Infragistics.CPList of CPTextDetectorBase objects. These contain
        /// the information about what formatting to add to plain text based on the content of the plain
        /// text. This may be null.</param>
        private LegacyRichTextConverter(string contextId, string plainText, CPList formattingBlocks, CPList detectors)
		{
			this._contextId = contextId;
			this._plainText = plainText;
			this._formattingBlocks = formattingBlocks;
			this._detectors = detectors;
		}

		#endregion //Constructor

		#region Fields

		private readonly string _plainText;
        private readonly CPList _formattingBlocks;
        private readonly CPList _detectors;

        private CPList _runs;
        private string _contextId;

		#endregion //Fields

		#region Methods

		#region Private Methods

		#region EnsureRuns
		private void EnsureRuns()
		{
			if (this._runs == null)
			{
				this._runs = new CPList();
				this._runs.Add(new RichTextLegacyRun(this._plainText, 0));
			}
		}
		#endregion //EnsureRuns

		#region GetDetectorStyle
		private CPRichTextStylingBlock GetDetectorStyle(CPTextTrackerWord word)
		{
			if (word.SupportsTracking)
			{
				string curWord = word.ResolveWord(this._plainText);

				for (int i = 0; i < this._detectors.Count; i++)
				{
					CPTextDetectorBase detector = (CPTextDetectorBase)this._detectors[i];

					if (detector.IsMatch(word, curWord))
					{
						word.AppliedDetector = detector.GetDetectorType();
						CPRichTextStylingBlock ret = detector.CreateStyle(this._contextId, word, curWord);

						if (detector is CPTextMetaDataDetector)
						{
							// Use the id from the detector item because the "data" may just be the id
							// (and not contain the "mention://" prefix).
							word.DetectorTag = ((CPTextMetaDataDetector)detector).GetItemForWord(word).MetaData.ResolveStringForKey("id");
						}

						return ret;
					}
				}
			}

			return null;
		}
		#endregion //GetDetectorStyle

        #region CreateSpan
        private string currentSpanType, currentSpanData;
        private int currentSpanStart = -1, currentSpanEnd = -1;
        private void CreateSpan()
        {
            // A negative start means no span is pending, so a call with nothing collected is a
            // no-op; this is why the final call after the last word is harmless.
            if (this.currentSpanStart >= 0)
            {
                // run through the runs splitting as necessary so that we have a block of runs
                // that encompass the span. we'll have to remove runs that exist in the middle
                // then we'll apply the span data to those runs.
                this.BinarySearchRun(this.currentSpanStart);
                this.PrepareRuns(this.currentSpanStart, this.currentSpanEnd, delegate(object o)
                {
                    RichTextLegacyRun run = (RichTextLegacyRun)o;
                    run.SpanType = this.currentSpanType;
                    run.SpanData = this.currentSpanData;
                });
            }
        }
        #endregion //CreateSpan

        #region PrepareRuns
        /// <summary>
        /// Splits runs so the range [blockOffset, blockEnd) is covered by whole runs and calls
        /// action on each of them. Example: one run 0..10 with block 3..6 becomes 0..3, 3..6,
        /// 6..10, and action gets only the 3..6 run.
        /// </summary>
        private void PrepareRuns(int blockOffset, int blockEnd, ObjectBlock action)
        {
            // break into individual blocks
            for (int i = BinarySearchRun(blockOffset); i < _runs.Count; i++)
            {
                RichTextLegacyRun run = (RichTextLegacyRun)_runs[i];
                int offset = run.Offset;
                int end = offset + run.Length;
                // Runs that end at or before the block start are left untouched.
                if (blockOffset < end)
                {
                    RichTextLegacyRun modified = null;
                    if (blockOffset <= offset && blockEnd >= end)
                    {
                        modified = run;
                    }
                    else if (blockOffset > offset)
                    {
                        // The tail from blockOffset becomes a new run inserted right after, so the
                        // head keeps its formatting and the loop's next step visits the inserted
                        // run.
                        RichTextLegacyRun runForOffset = run.Split(blockOffset - run.Offset);
                        _runs.Insert(i + 1, runForOffset);

                        if (blockEnd < end)
                        {
                            // The split point is relative to runForOffset, which starts at
                            // blockOffset, hence blockEnd - blockOffset rather than blockEnd -
                            // offset.
                            RichTextLegacyRun runForEnd = runForOffset.Split(blockEnd - blockOffset);
                            _runs.Insert(i + 2, runForEnd);
                        }
                        modified = runForOffset;
                    }
                    else if (blockEnd < end)
                    {
                        RichTextLegacyRun runForEnd = run.Split(blockEnd - offset);
                        _runs.Insert(i + 1, runForEnd);
                        modified = run;
                    }

                    if (modified != null)
                        action(modified);
                }
                // Stops once this run reaches the block end; runs inserted after it by the split
                // are not visited again.
                if (blockEnd <= end)
                    break;
            }
        }
        #endregion //PrepareRuns

        #region ProcessWord
        /// <summary>
        /// Merges consecutive detected words that share the same detector type and data into one
        /// pending span, and flushes the pending span when a different match or an
        /// untracked-supporting unmatched word appears.
        /// </summary>
        private void ProcessWord(CPTextTrackerWord currentWord, int end)
        {
            CPRichTextStylingBlock detectorStyle = this.GetDetectorStyle(currentWord);
            if (detectorStyle != null)
            {
                this.EnsureRuns();

                // A detector tag takes priority over the style's href so mentions keep their id as
                // span data.
                string curData = !CPStringUtility.IsNullOrEmpty(currentWord.DetectorTag) ? currentWord.DetectorTag : detectorStyle.HREFVal;
                string curType = currentWord.AppliedDetector;

                if (this.currentSpanStart >= 0 &&
                    CPStringUtility.AreStringsEqual(curType, this.currentSpanType) &&
                    CPStringUtility.AreStringsEqual(curData, this.currentSpanData))
                {
                    // looks like we have contiguous spans of the same type
                    this.currentSpanEnd = end;
                    return;
                }
                else
                {
                    if (this.currentSpanStart >= 0)
                        this.CreateSpan();

                    this.currentSpanStart = currentWord.Start;
                    this.currentSpanEnd = end;
                    this.currentSpanType = curType;
                    this.currentSpanData = curData;
                }
            }
            else
            {
                // Words that do not support tracking (for example separators) do not break a
                // pending span, so a span can stretch across them.
                if (this.currentSpanStart >= 0 && currentWord.SupportsTracking)
                {
                    this.CreateSpan();
                    // Marks that no span is pending so the next match starts fresh.
                    this.currentSpanStart = -1;
                }
            }
        }
        #endregion //ProcessWord

        #region ProcessDetectors
        /// <summary>
        /// Walks the text one character at a time, grouping characters into words, and hands each
        /// finished word to ProcessWord with the index just past its end.
        /// </summary>
        private void ProcessDetectors()
		{
			if (this._detectors == null || this._detectors.Count == 0)
				return;

			CPTextTrackerWord currentWord = null;
			String plainTextValue = this._plainText;
			int plainTextLength = plainTextValue.Length;

			int wordIndex = 0;

			// iterate through all the characters building up a word
			for (int i = 0; i < plainTextLength; i++)
			{
				String currentChar = NativeStringUtility.Substring(plainTextValue, i, 1);

				if (currentWord != null && currentWord.SupportsString(currentChar))
				{
					currentWord.UpdateLength(currentWord.Length + 1);
					continue;
				}
				else if (currentWord != null)
				{
					this.ProcessWord(currentWord, i);
				}

				// Every character that does not extend the current word starts a new one, so
				// wordIndex counts words, not characters.
				currentWord = CPTextTrackerWord.CreateWord(i, 1, currentChar, wordIndex.ToString());
				currentWord.Index = wordIndex;

				// increate the current word
				wordIndex++;
            }

            // process the last word so that a match at the end of the string is still recognized
            if (currentWord != null)
            {
                this.ProcessWord(currentWord, plainTextLength);
                this.CreateSpan();
            }
        }
		#endregion //ProcessDetectors

        #region BinarySearchRun
        /// <summary>
        /// Returns the index of a run whose range [Offset, Offset + Length] contains index,
        /// inclusive at both ends, so a position on a boundary can match either neighbouring run.
        /// When none does, returns the bitwise complement of the insertion point.
        /// </summary>
        private int BinarySearchRun(int index)
        {
            int low = 0;
            int high = _runs.Count - 1;

            int middle = 0;
            while (low <= high)
            {
                middle = (low + high) / 2;
                RichTextLegacyRun run = (RichTextLegacyRun)_runs[middle];
                if (run.Offset > index)
                {
                    high = middle - 1;
                }
                else if (run.Offset + run.Length < index)
                {
                    low = middle + 1;
                }
                else
                {
                    return middle;
                }
            }

            // A negative result signals no containing run; ~low recovers where one would go.
            return ~low;
        }
        #endregion //BinarySearchRun
        
        #region ProcessFormatBlocks
        /// <summary>
        /// Applies the b, i, s and u formats of each block by splitting runs to the block's range.
        /// Formats only ever switch flags on, so overlapping blocks accumulate.
        /// </summary>
        private void ProcessFormatBlocks()
		{
			if (this._formattingBlocks == null || this._formattingBlocks.Count == 0)
				return;

			this.EnsureRuns();

			for (int i = 0; i < this._formattingBlocks.Count; i++)
			{
				CPRichTextFormattingBlock block = (CPRichTextFormattingBlock)this._formattingBlocks[i];

				CPList formats = block.Formats;
				if (formats == null || formats.Count == 0)
					continue;

				// Codes other than these four are ignored.
				bool bold = formats.Contains("b");
				bool italic = formats.Contains("i");
				bool strikeThrough = formats.Contains("s");
				bool underline = formats.Contains("u");

				
				this.PrepareRuns(block.Offset, block.End, delegate(object o)
				{
                    RichTextLegacyRun run = (RichTextLegacyRun)o;
                    if (bold)
                        run.Bold = true;
                    if (underline)
                        run.Underline = true;
                    if (italic)
                        run.Italic = true;
                    if (strikeThrough)
                        run.StrikeThrough = true;
				});
			}
		}
		#endregion //ProcessFormatBlocks

		#endregion //Private Methods

		#region Public Methods
		/// <summary>
        /// Converts plain text with its formatting blocks and detectors to
        /// an Infragistics.RichTextEditorDocument.
        /// </summary>
        /// <param name="contextId">The Client contextId for the document.</param>
        /// <param name="text">The plain text of the document.</param>
        /// <param name="formattingBlocks">The Infragistics.CPList of CPRichTextFormattingBlock objects.
        /// This contains information about any bold/italic/underline contained in the plain text. This
        /// may be null.</param>
        /// <param name="detectors">The Infragistics.CPList of CPTextDetectorBase objects. These contain
        /// the information about what formatting to add to plain text based on the content of the plain
        /// text. This may be null.</param>
        /// <returns>An Infragistics.RichTextEditorDocument.</returns>
		public static RichTextEditorDocument Convert(string contextId, string text, CPList formattingBlocks, CPList detectors)
		{
			// Null text becomes empty so later length and substring work never sees null.
			string plainText = CPStringUtility.IsNullOrEmpty(text) ? "" : text;
			LegacyRichTextConverter extractor = new LegacyRichTextConverter(contextId, plainText, formattingBlocks, detectors);
			// Formatting runs before detection so span splits in CreateSpan operate on runs
			// already split by formatting.
			extractor.ProcessFormatBlocks();
			extractor.ProcessDetectors();

			CPList runs = extractor._runs;
			CPList blocks = null;

			// Runs stay null when there were neither formatting blocks nor detector matches; then
			// no blocks are produced and only line endings are normalised.
			if (runs != null)
			{
				Dictionary<string, object> paraJson = null;
				CPList paraInlines = null;
				string currentSpanType = null;
				string currentSpanData = null;
                CPList currentSpanInlines = null;

				blocks = new CPList();

				// The document text is rebuilt from the runs so run offsets below match it
				// exactly, with newlines emitted as RichTextEditorDocument.NewLine.
				plainText = "";

				for (int i = 0; i < runs.Count; i++)
				{
					RichTextLegacyRun run = (RichTextLegacyRun)runs[i];
					string runText = run.Text;

					// Normalising CRLF first means a Windows line ending yields one paragraph
					// break, not two.
					runText = NativeStringUtility.Replace(runText, "\r\n", "\n");
					string[] split = NativeStringUtility.Split(runText, "\n");

					for (int j = 0; j < split.Length; j++)
					{
						string part = split[j];

						// if we split a run on a newline, we'll end up with a paragraph
						// for the part up to the newline and then we should end the previous
						// paragraph
						if (j > 0 && paraJson != null)
						{
							plainText += RichTextEditorDocument.NewLine;
                            paraJson = null;
                            // A span never continues across a paragraph boundary.
                            currentSpanInlines = null;
                            currentSpanType = null;
                            currentSpanData = null;
						}

						if (paraJson == null)
						{
							paraJson = new Dictionary<string, object>();
							paraJson[RichTextEditorDocument.TypeKey] = RichTextEditorDocument.TypeParagraph;
							paraInlines = new CPList();
							paraJson[RichTextEditorDocument.InlinesKey] = paraInlines;
							blocks.Add(paraJson);
                        }

						if (!CPStringUtility.IsNullOrEmpty(part))
						{
							// A new span object is only created when span type or data changes, so
							// consecutive runs of one span share its inlines.
							if (!run.IsSameSpanData(currentSpanType, currentSpanData))
							{
                                if (run.IsSpan)
                                {
                                    // figure out the text of the whole span up front so it can be
                                    // used as the mention text below.
                                    string text2 = run.Text;
                                    
                                    for (int k = i + 1; k < runs.Count; k++)
                                    {
                                        RichTextLegacyRun run2 = (RichTextLegacyRun)runs[k];
                                        if (!run.IsSameSpan(run2))
                                            break;

                                        text2 += run2.Text;
                                    }

                                    Dictionary<string, object> spanJson = new Dictionary<string, object>();
                                    currentSpanInlines = new CPList();
                                    spanJson[RichTextEditorDocument.InlinesKey] = currentSpanInlines;

                                    if (run.IsUrlSpan)
                                    {
                                        spanJson[RichTextEditorDocument.TypeKey] = RichTextEditorDocument.TypeLink;
                                        spanJson[RichTextEditorDocument.LinkUriKey] = run.SpanData;
                                    }
                                    else if (run.IsMentionSpan)
                                    {
                                        spanJson[RichTextEditorDocument.TypeKey] = RichTextEditorDocument.TypeMention;
                                        // the span data is used as the mention id as is.
                                        spanJson[RichTextEditorDocument.MentionIdKey] = run.SpanData;
                                        spanJson[RichTextEditorDocument.MentionTextKey] = text2;
                                    }

                                    paraInlines.Add(spanJson);
                                }
                                else
                                {
                                    // Leaving a span sends later runs straight into the paragraph
                                    // inlines.
                                    currentSpanInlines = null;
                                }

                                currentSpanType = run.SpanType;
                                currentSpanData = run.SpanData;
							}

                            CPList inlinesToUse = currentSpanInlines != null ? currentSpanInlines : paraInlines;
                            Dictionary<string, object> runJson = new Dictionary<string, object>();
                            runJson[RichTextEditorDocument.TypeKey] = RichTextEditorDocument.TypeRun;
                            // The offset is the current length of the rebuilt text, i.e. where
                            // this part will be appended.
                            runJson[RichTextEditorDocument.OffsetKey] = plainText.Length;
                            runJson[RichTextEditorDocument.LengthKey] = part.Length;
							
							if (run.Bold)
								runJson[RichTextEditorDocument.BoldKey] = true;

							if (run.Italic)
								runJson[RichTextEditorDocument.ItalicKey] = true;

							if (run.Underline)
								runJson[RichTextEditorDocument.UnderlineKey] = true;

							if (run.StrikeThrough)
								runJson[RichTextEditorDocument.StrikeThroughKey] = true;
							
                            inlinesToUse.Add(runJson);
							plainText += part;
						}
					}
				}

				// This condition drops a trailing NewLine only when no paragraph is open.
				if (paraJson == null && NativeStringUtility.EndsWith(plainText, RichTextEditorDocument.NewLine))
				{
                    plainText = NativeStringUtility.Substring(plainText, 0, plainText.Length - RichTextEditorDocument.NewLine.Length);
                }
			}
			else
			{
                plainText = NativeStringUtility.Replace(plainText, "\r\n", RichTextEditorDocument.NewLine);
            }

			return RichTextEditorDocument.FromTextAndBlocks(plainText, blocks);
		}
		#endregion //Public Methods

		#endregion //Methods
	}
}
