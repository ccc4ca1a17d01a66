/*
 * Lays out and draws a wrapping text label in which marked words become clickable triggers.
 * SetText breaks the text into word, space and newline entries and replaces each "%@" marker with
 * the next trigger's value. SetFont stores the fonts. Calculate then measures the entries, splits
 * over-long words, assigns lines and sets each visible word's bounds. ResolveDrawingInfo copies
 * those bounds into a snapshot that Draw paints, and ResolveWordForLocation hit-tests the same
 * laid-out list. Both are only useful once SetText, SetFont and then Calculate have run.
 */
using CefSharp;
using System;
using System.Linq;

namespace Infragistics
{
    public class InterativeLabelCanvas : DrawingViewBase
    {
        public InterativeLabelCanvas(string contextId) : base(contextId)
        {

        }

        /// <summary>
        /// One shared instance stands for every space and is added to _wordList many times, so
        /// Calculate sets the width once for all of them.
        /// </summary>
        WordRenderInfo _space;
        /// <summary>
        /// Likewise one shared instance marks every line break.
        /// </summary>
        WordRenderInfo _newline;
        CPList _triggers;
        /// <summary>
        /// Holds the entries from SetText before measuring. _renderWordList is its copy after
        /// Calculate has replaced over-long words with their pieces, and it holds the positions.
        /// </summary>
        CPList _wordList;
        CPList _renderWordList;
        float _fontSize;
        string _font;
        string _triggerFont;
        public double MeasuredWidth;
        public double MeasuredHeight;
        /// <summary>
        /// Counts only visible words, and -1 from Setup highlights nothing.
        /// </summary>
        int _hilightWord;
        public bool WordWrap;
        int _characterCount;

        public override bool SupportsGlyphs => true;

       

        public System.Windows.TextAlignment TextAlignment;
        public double SidePadding;
        /// <summary>
        /// Multiplies the tallest measured text height to give the line height used for Y positions
        /// and MeasuredHeight; 1 leaves it unchanged.
        /// </summary>
        public double LineHeightMultiplier;

        /// <summary>
        /// This is a color, in integer based ARGB notation
        /// </summary>
        public int TextColor;
        /// <summary>
        /// This is a color, in integer based ARGB notation
        /// </summary>
        public int InterationColor;

        public override void Setup()
        {
            base.Setup();

            _hilightWord = -1;
            SidePadding = 0;
            LineHeightMultiplier = 1;
            TextAlignment = System.Windows.TextAlignment.Center;

            // The shared space and newline entries are built here, so SetText needs Setup to have
            // run first.
            _space = new WordRenderInfo();
            _space.IsSpace = true;

            _newline = new WordRenderInfo();
            _newline.IsNewline = true;

        }

        public override void Draw(CanvasContext canvas, double w, double h, object info)
        {
            
            // The info comes from ResolveDrawingInfo, whose list holds only visible words with
            // positions already computed by Calculate.
            InteractiveLabelRenderInfo labelInfo = (InteractiveLabelRenderInfo)info;

            int wordCount = labelInfo.Words.Count;

            string f = NativeUIUtility.Utility().ResolveNativeDrawingFont(labelInfo.Font);
            string tf = NativeUIUtility.Utility().ResolveNativeDrawingFont(labelInfo.TriggerFont);
            // The highlight color is derived from the interaction color by a factor of 0.2. It
            // applies to whichever word's index equals HighlightWord, interactive or not.
            int highlightColor = ColorUtility.LightenOrDarkenColor(labelInfo.InteractionColor, 0.2);
            for (int i = 0; i < wordCount; i++)
            {
                WordRenderInfo word = (WordRenderInfo)labelInfo.Words[i];

                if (!word.IsNewline)
                {
                    // Trigger words use the interaction color and the trigger font; plain words
                    // use the text color and the normal font.
                    int color = word.IsInteractive ? labelInfo.InteractionColor : labelInfo.TextColor;
                    string font = word.IsInteractive ? tf : f;
                    if (i == labelInfo.HighlightWord)
                    {
                        color = highlightColor;
                    }
                    DrawText(canvas, word.Word, word.X, word.Y, word.W, word.H, color, font, labelInfo.FontSize);
                    // The underline runs along the bottom edge of the word box, from X to X + W at
                    // Y + H, one unit thick and in the text's color.
                    if (word.HasInteraction && word.UnderlineInteraction)
                    {
                        DrawLine(canvas, word.X, word.Y + word.H, word.X + word.W, word.Y + word.H, color, 1);
                    }
                }


            }

           
        }

        /// <summary>
        /// Hit-tests the words laid out by the last Calculate, using the bounds it set. The
        /// first word containing the point wins, and a plain word there gives null without checking
        /// any later word.
        /// </summary>
        public InteractionTrigger ResolveWordForLocation(double x, double y)
        {
            if (_renderWordList != null)
            {
                int count = _renderWordList.Count;

                for (int i = 0; i < count; i++)
                {
                    WordRenderInfo word = (WordRenderInfo)_renderWordList[i];

                    if (x >= word.X && x <= word.X + word.W && y >= word.Y && y <= word.Y + word.H)
                    {
                        if (word.HasInteraction)
                        {
                            return (InteractionTrigger)_triggers[word.TriggerIndex];
                        }
                        else
                        {
                            return null;
                        }
                        
                    }
                }
            }

            return null;
        }

        public void SetText(string text, CPList triggers)
        {
            // A marker counts only when there is at least one trigger; with no triggers, "%@"
            // stays in the text as an ordinary word.
            bool triggersExist = triggers != null && triggers.Count > 0;
            _characterCount = text.Length;
            // Each piece from this split becomes one or more entries, and the shared space entry
            // is appended after every piece but the last.
            string[] words = NativeStringUtility.Split(text, " ");
            _wordList = new CPList();
            _triggers = triggers;
            int triggerIndex = 0;
            InteractionTrigger currentTrigger = triggersExist ? (InteractionTrigger)triggers[0] : null;

            for (int i = 0; i < words.Length; i++)
            {
                string word = words[i];
                
                // A word containing the marker is replaced by the current trigger's value. Any
                // other characters in that word, with the marker removed, follow as a separate
                // plain entry wherever the marker sat, so "%@," gives the trigger value and then
                // ",".
                if (triggersExist && NativeStringUtility.Contains(word, "%@"))
                {
                    WordRenderInfo renderWord = new WordRenderInfo();
                    renderWord.Word = currentTrigger.Value;
                    renderWord.IsInteractive = true;
                    // A trigger with no Action is still drawn in trigger style. It is not
                    // underlined, and hit-testing it gives null.
                    renderWord.HasInteraction = currentTrigger.Action != null;
                    if (renderWord.HasInteraction)
                    {
                        renderWord.UnderlineInteraction = currentTrigger.Underline;

                    }
                    renderWord.Index = triggerIndex;
                    _wordList.Add(renderWord);
                    // The index is clamped so that markers beyond the last trigger keep pointing
                    // at the final trigger. currentTrigger also stays on that trigger once
                    // triggerIndex passes the end.
                    renderWord.TriggerIndex = Math.Min(triggerIndex, _triggers.Count - 1);
                    string newWord = NativeStringUtility.Replace(word, "%@", "");

                    if (newWord != null && newWord.Length > 0)
                    {
                        WordRenderInfo normalWord = new WordRenderInfo();
                        normalWord.Word = newWord;
                        // The leftover text gets this trigger index but neither IsInteractive nor
                        // HasInteraction, so it is drawn and hit-tested as plain text.
                        normalWord.TriggerIndex = triggerIndex;
                        _wordList.Add(normalWord);
                    }

                    // Records the index of the piece from the space split, not the position in
                    // _wordList.
                    currentTrigger.WordIndex = i;
                 
                    triggerIndex++;

                    if (triggerIndex < _triggers.Count)
                    {
                        currentTrigger = (InteractionTrigger)triggers[triggerIndex];
                    }
                    

                }
                else if (NativeStringUtility.Contains(word, "\r\n"))
                {
                    // \r\n is checked before \n so that a Windows line break is not left with a
                    // stray \r in front of the newline.
                    SeparateByNewline(word, "\r\n");
                }
                else if (NativeStringUtility.Contains(word, "\n"))
                {
                    SeparateByNewline(word, "\n");
                }
                else
                {
                    WordRenderInfo renderWord = new WordRenderInfo();
                    renderWord.Word = word;
                    _wordList.Add(renderWord);
                }

                if (i != words.Length - 1)
                {
                    _wordList.Add(_space);
                }



            }
        }

        /// <summary>
        /// Adds each nonempty part as a word with the shared newline entry between parts.
        /// "end\nStart" gives "end", newline, "Start", and "end\n" gives "end" followed by a
        /// newline.
        /// </summary>
        void SeparateByNewline(string text, string splitVal)
        {
            string[] newlines = NativeStringUtility.Split(text, splitVal);

            for (int i = 0; i < newlines.Length; i++)
            {
                string newlineWord = newlines[i];

                if (!newlineWord.Equals(""))
                {
                    WordRenderInfo renderWord = new WordRenderInfo();
                    renderWord.Word = newlineWord;
                    _wordList.Add(renderWord);

                }

                if (i != newlines.Length - 1)
                {
                    _wordList.Add(_newline);
                }


            }
        }

        public void SetFont(float fontSize, string font, string triggerFont)
        {
            _font = font;
            _fontSize = fontSize;
            _triggerFont = triggerFont;
        }

        public void SetHighlight(int word)
        {
            // The stored index is compared in Draw with positions in the drawing info's list,
            // which skips spaces and newlines.
            _hilightWord = word;
            Render(true);
            
        }

       
        public override object ResolveDrawingInfo()
        {
            InteractiveLabelRenderInfo info = new InteractiveLabelRenderInfo();
            info.TextColor = TextColor;
            info.InteractionColor = InterationColor;
            info.Font = _font;
            info.TriggerFont = _triggerFont;
            info.FontSize = _fontSize;
            info.Words = new CPList();
            info.HighlightWord = _hilightWord;
            // Only visible words are copied, into new objects. The snapshot keeps their bounds and
            // style flags but not the trigger index, the line number or the space and newline
            // entries.
            if (_renderWordList != null && _renderWordList.Count > 0)
            {
                for (int i = 0; i < _renderWordList.Count; i++)
                {
                    WordRenderInfo word = (WordRenderInfo)_renderWordList[i];
                    {
                        if (!word.IsSpace && !word.IsNewline)
                        {
                            WordRenderInfo IRwordInfo = new WordRenderInfo();
                            IRwordInfo.X = word.X;
                            IRwordInfo.Y = word.Y;
                            IRwordInfo.W = word.W;
                            IRwordInfo.H = word.H;
                            IRwordInfo.Word = word.Word;
                            IRwordInfo.HasInteraction = word.HasInteraction;
                            IRwordInfo.IsInteractive = word.IsInteractive;
                            IRwordInfo.UnderlineInteraction = word.UnderlineInteraction;
                            info.Words.Add(IRwordInfo);
                        }
                    }
                }
            }

            return info;
        }


        public void Calculate(double limitingWidth)
        {
            // Padding is removed from both sides before any wrapping, so a width of 300 with
            // SidePadding 10 wraps at 280.
            limitingWidth = limitingWidth - (SidePadding * 2);
            MeasuredHeight = 0;
            MeasuredWidth = 0;
         
            if (_wordList != null)
            {
              
               
                // A width of zero or less turns wrapping off: words stay on the current line and
                // only explicit newlines start a new one.
                bool countWidth = limitingWidth > 0;

                string f = NativeUIUtility.Utility().ResolveNativeDrawingFont(_font);
                string tf = NativeUIUtility.Utility().ResolveNativeDrawingFont(_triggerFont);

                // Measured in the normal font only. This measurement's height seeds maxHeight, so
                // even an empty word list yields one line of height.
                MeasureText(" ", f, _fontSize);
                float spaceW = MeasuredTextWidth;

                int wCount = _wordList.Count;
                // Holds one entry per line. Each laid-out word closes at most two lines, so twice
                // the laid-out word count + 1 is an upper bound on the number of lines.
                float[] lineWidths;

                int lineCount = 0;

                float maxHeight = MeasuredTextHeight;
                float totalWidth = 0;
                float lineWidth = 0;


                _renderWordList = new CPList();
                for (int i = 0; i < wCount; i++)
                {
                    WordRenderInfo wordInfo = (WordRenderInfo)_wordList[i];

                    _renderWordList.Add(wordInfo);

                    if (!wordInfo.IsNewline)
                    {
                        if (wordInfo.IsSpace)
                        {
                            wordInfo.W = spaceW;
                        }
                        else
                        {

                            wordInfo.W = MeasureWord(wordInfo, f, tf);
                            // Splitting applies only to words wider than the limit that have at
                            // least two characters; a single character that does not fit stays as
                            // it is.
                            if (WordWrap && wordInfo.W > limitingWidth && wordInfo.Word != null && wordInfo.Word.Length > 1)
                            {
                                CPList words = new CPList();

                                SplitWordToFitOnLine(wordInfo.Word, 0, words, (float)(limitingWidth), wordInfo.IsInteractive, f, tf);

                                if (words.Count > 0)
                                {
                                    // The entry just added for the long word is replaced by its
                                    // pieces. Each piece copies the trigger details and is
                                    // measured on its own, so a long trigger word stays clickable
                                    // across lines.
                                    _renderWordList.RemoveAt(_renderWordList.Count - 1);
                                    for (int j = 0; j < words.Count; j++)
                                    {
                                        string s = (string)words[j];
                                      
                                        WordRenderInfo newWord = new WordRenderInfo();
                                        newWord.Word = s;
                                        newWord.TriggerIndex = wordInfo.TriggerIndex;
                                        newWord.UnderlineInteraction = wordInfo.UnderlineInteraction;
                                        newWord.IsInteractive = wordInfo.IsInteractive;
                                        newWord.HasInteraction = wordInfo.HasInteraction;
                                        newWord.Index = wordInfo.Index;
                                        newWord.W = MeasureWord(newWord, f, tf);
                                        _renderWordList.Add(newWord);
                                    }

                                   
                                }
                                
                            }
                            // Tracks the tallest text seen. MeasuredTextHeight comes from the last
                            // measurement, which is of the final piece when the word was split.
                            maxHeight = Math.Max(maxHeight, this.MeasuredTextHeight);
                        }

                        
                    }
                }

               

                wCount = _renderWordList.Count;
                lineWidths = new float[(wCount * 2) + 1];
                for (int i = 0; i < wCount; i++)
                {
                    WordRenderInfo word = (WordRenderInfo)_renderWordList[i];
                    bool lastWord = i >= wCount - 1;
                    // A newline closes the current line at its width so far, even when empty, so
                    // two newlines in a row give an empty line.
                    if (word.IsNewline)
                    {
                      
                        lineWidths[lineCount] = lineWidth;
                        totalWidth = Math.Max(totalWidth, lineWidth);
                        lineCount++;
                        lineWidth = 0;
                        continue;
                    }

                    // With wrapping off, words only add width to the current line.
                    if (!countWidth)
                    {
                        word.LineNumber = lineCount;
                        lineWidth += word.W;
                        continue;
                    }

                    if (TextAlignment == System.Windows.TextAlignment.Center)
                    {
                        // When centering, a space at the start of a line, or one that would push
                        // past the limit, is skipped, so it adds no width and gets no line number.
                        if (word.IsSpace && lineWidth == 0)
                        {
                            continue;
                        }

                        if (word.IsSpace && lineWidth + spaceW > limitingWidth)
                        {
                            continue;
                        }
                    }

                    // With a limit of 100: at a line width of 80, a word of width 30 gives 110, so
                    // the line closes at 80 and the word starts the next line at 30. A word of
                    // width 130 on an empty line is placed alone, and its line is recorded as 130
                    // and closed at once.
                    if (lineWidth+ word.W > limitingWidth)
                    {
                        if (lineWidth == 0)
                        {
                            lineWidths[lineCount] = word.W;
                            totalWidth = Math.Max(totalWidth, word.W);
                            word.LineNumber = lineCount;
                            lineCount++;
                            lineWidth = 0;

                        }
                        else
                        {
                            lineWidths[lineCount] = lineWidth;
                            totalWidth = Math.Max(totalWidth, lineWidth);
                            lineCount++;
                            word.LineNumber = lineCount;
                            lineWidth = word.W;
                        }
                    }
                    else
                    {
                        word.LineNumber = lineCount;
                        lineWidth = lineWidth + word.W;
                    }

                    if (!lastWord)
                    {
                        // Closes the line right after a word that alone exceeds the limit, such as
                        // one that started a new line in the branch above.
                        if (lineWidth > limitingWidth || word.IsNewline)
                        {
                            lineWidths[lineCount] = lineWidth;
                            totalWidth = Math.Max(totalWidth, lineWidth);
                            lineCount++;
                            lineWidth = 0;
                        }
                    }

                }

                // The last line is recorded here because the loop closes a line only on overflow
                // or a newline.
                lineWidths[lineCount] = lineWidth;
                totalWidth = Math.Max(totalWidth, lineWidth);

                // With a positive limit the label takes the padding-reduced limit as its width;
                // otherwise the width is the widest line plus padding on both sides.
                MeasuredWidth = limitingWidth > 0 ? limitingWidth : totalWidth + (SidePadding * 2);

                maxHeight = (float)(maxHeight * LineHeightMultiplier);

                // lineCount counts closed lines, so one is added: text on three lines has
                // lineCount 2 and a height of 3 times the line height.
                MeasuredHeight = (lineCount + 1) * maxHeight;

                int line = 0;
                float xx = (float)SidePadding;
                if (TextAlignment == System.Windows.TextAlignment.Center)
                {
                    // Centered lines start at half the spare width: for MeasuredWidth 200 and a
                    // line of 120 that is 100 minus 60, or 40. Right-aligned lines start at
                    // MeasuredWidth minus the line width, and left-aligned lines start at
                    // SidePadding.
                    xx = (float)(MeasuredWidth / 2.0 - lineWidths[line] / 2.0f);
                }
                else if (TextAlignment == System.Windows.TextAlignment.Right)
                {
                    xx = (float)(MeasuredWidth - lineWidths[line]);
                }
                for (int i = 0; i < wCount; i++)
                {
                    WordRenderInfo word = (WordRenderInfo)_renderWordList[i];
                    if (!word.IsSpace && !word.IsNewline)
                    {

                        // Every visible word gets the same height, the tallest text times
                        // LineHeightMultiplier, and its Y is its line number times that height.
                        word.H = maxHeight;
                        word.Y = word.LineNumber * maxHeight;
                        // On reaching a new line, x restarts from that line's alignment offset.
                        if (word.LineNumber != line)
                        {
                

                            line = (int)word.LineNumber;

                            xx = (float)SidePadding;
                            if (TextAlignment == System.Windows.TextAlignment.Center)
                            {
                                xx = (float)(MeasuredWidth / 2.0 - lineWidths[line] / 2.0f);
                            }
                            else if (TextAlignment == System.Windows.TextAlignment.Right)
                            {
                                xx = (float)(MeasuredWidth - lineWidths[line]);
                            }
                        }

                        word.X = xx;
                    }

                    // Every entry's width advances x, including spaces, which makes the gap
                    // between words. Newline entries are never given a width, so they add nothing.
                    xx += word.W;


                }
            }
        }


        /// <summary>
        /// Splits greedily: it tries the longest remaining substring first and shortens it one
        /// character at a time until it fits, then adds it and recurses on the rest. If only four
        /// characters of "abcdef" fit, it yields "abcd" and then "ef". Recursion ends when no
        /// characters remain.
        /// </summary>
        void SplitWordToFitOnLine(string word, int startCharacterIndex, CPList words, float lineWidth, bool isInteractive, string font, string triggerFont)
        {

            int characterCount = word.Length - startCharacterIndex;

            for (int j = 0; characterCount - j > 0; j++)
            {

                string w = NativeStringUtility.Substring(word, startCharacterIndex, characterCount - j);
                float width = MeasureWord(w, isInteractive, font, triggerFont);



                if (width <= lineWidth)
                {
                 
                    words.Add(w);
                   
                    SplitWordToFitOnLine(word, startCharacterIndex + (characterCount - j), words, lineWidth, isInteractive, font, triggerFont);

                    return;
                }

            }


            // Reached when not even one character fits; that character is emitted anyway so the
            // split still moves forward.
            if (characterCount > 0)
            {
               
                string w = NativeStringUtility.Substring(word, startCharacterIndex, 1);

                words.Add(w);
                SplitWordToFitOnLine(word, startCharacterIndex + 1, words, lineWidth, isInteractive, font, triggerFont);
            }


        }

        float MeasureWord(WordRenderInfo word, string font, string triggerFont)
        {
            return MeasureWord(word.Word, word.IsInteractive, font, triggerFont);
        }
        float MeasureWord(string word, bool isInteractive, string font, string triggerFont)
        {
           
            // Trigger words are measured in the trigger font, matching how Draw paints them. The
            // width is read back from MeasuredTextWidth, which MeasureText sets.
            if (isInteractive)
            {
                MeasureText(word, triggerFont, _fontSize);
            }
            else
            {
                MeasureText(word, font, _fontSize);
            }

            return MeasuredTextWidth;
        }
    }

    /// <summary>
    /// Snapshot of what Draw needs, built by ResolveDrawingInfo.
    /// </summary>
    public class InteractiveLabelRenderInfo
    {
        public CPList Words;
        public float FontSize;
        public string Font;
        public string TriggerFont;
        public int TextColor;
        public int InteractionColor;
        public int HighlightWord;

    }

    public class WordRenderInfo
    {
        public string Word;
        public float X;
        public float Y;
        public float W;
        public float H;
        /// <summary>
        /// For trigger words and their pieces this is the marker's position among the triggers;
        /// plain words keep 0.
        /// </summary>
        public int Index;
        public int LineNumber;
        public bool IsInteractive;
        /// <summary>
        /// Index into the label's trigger list, returned by ResolveWordForLocation on a hit.
        /// </summary>
        public int TriggerIndex;
        /// <summary>
        /// True only when the trigger has an Action, whereas IsInteractive marks trigger styling
        /// regardless.
        /// </summary>
        public bool HasInteraction;
        public bool UnderlineInteraction;
        public bool IsSpace;
        public bool IsNewline;
    }

    public class InteractionTrigger
    {
        public InteractionTrigger()
        {
            // Underline defaults to true in both constructors.
            this.Underline = true;
        }
        public InteractionTrigger(string val, ExecutionBlock block)
        {
            Value = val;
            Action = block;
            this.Underline = true;
        }

        public string Value;
        public ExecutionBlock Action;
        /// <summary>
        /// SetText sets this to the index of the word's piece in the space-split text.
        /// </summary>
        public int WordIndex;
        public bool Underline;
        

    }


}
