/*
 * Holds the styling for one span of rich text: integer colors, underline and bold flags, a link
 * value, an action block, start and end positions with offsets, and a layout rectangle. It has no
 * logic, so each value stays at its default until set.
 */
using System;
using System.Windows;

namespace Infragistics
{
    public class CPRichTextStylingBlock
    {
        public CPRichTextStylingBlock()
        {
        }
        public int TextColor { get; set; }
        public bool Underline { get; set; }
        public int BackgroundColor { get; set; }
        public string HREFVal { get; set; }
        public ExecutionBlock Action {get; set; }
        private int _start;
		public int Start
		{
			get { return _start; }
			set { _start = value; }
		}
		private int _end;
		public int End
		{
			get { return _end; }
			set { _end = value; }
		}
		private int _startOffset;
		public int StartOffset
		{
			get { return _startOffset; }
			set { _startOffset = value; }
		}
		private int _endOffset;
		public int EndOffset
		{
			get { return _endOffset; }
			set { _endOffset = value; }
		}
        public Rect Bounds { get; set; }
        public bool Bold { get; set; }
    }
}
