using System;
using Core.NetStandard;

namespace Infragistics
{
    /// <summary>
    /// A tracked span of text identified by an id. Changes to Start or Length mark its styles for
    /// repositioning the next time GetStyles is called.
    /// </summary>
    public class CPTextTrackerWord
    {
        private CPList _styles;
        private int _length;
        private string _identifier;
        private bool _stylesNeedUpdating;
        private int _start;

        /// <summary>
        /// Returns the start position of the text in the editor.
        /// </summary>
        /// <value>The start.</value>
        public int Start {
            get
            {
                return _start;
            }
            set
            {
                _stylesNeedUpdating = true;
                _start = value;
            }
        }

        /// <summary>
        /// Returns a string with the unique id of the word in the TextTracker.
        /// </summary>
        /// <value>The identifier.</value>
        public string Identifier
        {
            get
            {
                return _identifier;
            }
        }

        /// <summary>
        /// Returns the index of the word in the TextTracker.
        /// </summary>
        /// <value>The index.</value>
        public int Index { get; set; }
        
        /// <summary>
        /// Returns the length of the text
        /// </summary>
        /// <value>The length.</value>
        public int Length {
            get
            {
                return _length;
            }
        }

        /// <summary>
        /// Allows the length to be updated - E.g. For when text is inserted between the Start and End.
        /// </summary>
        /// <param name="newValue">The new value.</param>
        public void UpdateLength(int newValue)
        {
            _stylesNeedUpdating = true;
            _length = newValue;
            IsDirty = true;
        }

        /// <summary>
        /// Gets or sets a value indicating whether this instance is dirty (not in synch with value in the editor)
        /// </summary>
        public bool IsDirty { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether this instance is new.
        /// </summary>
        public bool IsNew { get; set; }

        /// <summary>
        /// Returns whether or not this word type supports moving and changing length.
        /// </summary>
        /// <value><c>true</c> if [supports tracking]; otherwise, <c>false</c>.</value>
        public virtual bool SupportsTracking {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Returns the end position of the text.
        /// </summary>
        /// <value>The end.</value>
        public int End
        {
            get
            {
                return Start + Length;
            }
        }

        /// <summary>
        /// Adds the style.
        /// </summary>
        /// <param name="style">The style.</param>
        public void AddStyle(CPRichTextStylingBlock style)
        {
            style.Start = Start;
            style.End = End;
            _styles.Add(style);
        }
   
        /// <summary>
        /// Offsets are relative to Start; an endOffset of 0 means the style runs to the end of the
        /// word. For example, with Start 10, Length 8 and offsets 2 and 5, the style spans 12 to
        /// 15; with an endOffset of 0 it spans 12 to 18.
        /// </summary>
        public void AddStyle(CPRichTextStylingBlock style, int startOffset, int endOffset)
        {
            style.Start = Start + startOffset;
            style.End = (endOffset == 0) ? End : style.Start + (endOffset - startOffset);
            style.StartOffset = startOffset;
            style.EndOffset = endOffset;
            _styles.Add(style);
        }

        /// <summary>
        /// Gets or sets the type of the detector tag that has been used.
        /// </summary>
        /// <value>The type of the detector tag.</value>
        public string AppliedDetector { get; set; }

        /// <summary>
        /// Gets or sets the detector tag value (Match value) that was assigned to this word. 
        /// </summary>
        /// <value>The detector tag.</value>
        public string DetectorTag { get; set; }

        /// <summary>
        /// Clears the styles.
        /// </summary>
        public void ClearStyles()
        {
            _styles.Clear();
        }

        /// <summary>
        /// Gets the styles.
        /// </summary>
        public CPList GetStyles()
        {
            // Styles are repositioned lazily from their offsets, using the same rule as AddStyle
            // with offsets. Styles added without offsets have offsets of 0, so they cover the
            // whole word.
            if (_stylesNeedUpdating)
            {
                _stylesNeedUpdating = false;
                for (int i = 0; i < _styles.Count; i++)
                {
                    CPRichTextStylingBlock style = (CPRichTextStylingBlock)_styles[i];
                    style.Start = Start + style.StartOffset;
                    style.End = (style.EndOffset == 0) ? End : style.Start + (style.EndOffset - style.StartOffset);
                }
            }
            return _styles;
        }

        public string ResolveWord(string fullText)
        {
            return NativeStringUtility.Substring(fullText, Start, Length);
        }

        /// <summary>
        /// Returns whether or not this word should nonetheless consume the string passed into text
        /// as the typed character and continue reading it in as part of this word 
        /// </summary>
        /// <param name="val"></param>
        /// <returns></returns>
        public virtual bool SupportsString(string val)
        {
            //val.Contains fails for pasting an appostrophe directly after a bolded word.(https://stackoverflow.com/questions/406778/appears-that-contains-is-broken-with-non-english-text)
            return !ContainsWhiteSpace(val);
        }

        /// <summary>
        /// Counts the leading characters that this word type would absorb; for example, "ab c"
        /// gives 2 for a normal word.
        /// </summary>
        public int GetLengthOfCharactersSupportedAtBeginningOfString(string val)
        {
            int length = 0;
            for(int i =0; i < val.Length; i++)
            {
                string inQuestion = NativeStringUtility.Substring(val, i, 1);
                if(!SupportsString(inQuestion)){
                    break;  
                }
                length++;
            }
            return length;
        }

        public int GetLengthOfCharactersSupportedAtEndOfString(string val)
        {
            int length = 0;
            for (int i = val.Length - 1; i >= 0; i--)
            {
                string inQuestion = NativeStringUtility.Substring(val, i, 1);
                if (!SupportsString(inQuestion))
                {
                    break;
                }
                length++;
            }
            return length;
        }

        public static bool IsWhiteSpace(string val)
        {
            // An empty string is not whitespace, so CreateWord makes a normal word for it.
            if(val.Length == 0){
                return false;
            }

            for (int i = 0; i < val.Length; i++)
            {
                string inQuestion = NativeStringUtility.Substring(val, i, 1);
                if(inQuestion != " " && inQuestion != "\r" && inQuestion != "\n" && inQuestion != "\t"){
                    return false;
                }
            }
             
            return true;
        }

		private static bool ContainsWhiteSpace(string val){
			return NativeStringUtility.Contains(val, " ") || NativeStringUtility.Contains(val, "\r") || NativeStringUtility.Contains(val, "\n") || NativeStringUtility.Contains(val, "\t");
		}
		
        /// <summary>
        /// A value made only of spaces, CR, LF or tabs becomes a whitespace word; anything else
        /// becomes a normal word.
        /// </summary>
        public static CPTextTrackerWord CreateWord(int startPos, int length, string val, string wordId)
        {
            if (IsWhiteSpace(val))
            {
                return new CPTextTrackerWhiteSpaceWord(startPos, length, wordId);
            }
            else
            {
                return new CPTextTrackerWord(startPos, length, wordId);
            }
        }

        public CPTextTrackerWord(int startPos, int length, string identifier)
        {
            this.Start = startPos;
            _length = length;
            _styles = new CPList();
            _identifier = identifier;
            this.IsNew = true;
        }

       
    }
}
