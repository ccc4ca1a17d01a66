/*
 * A tracked word made only of whitespace, which `CPTextTrackerWord.CreateWord` builds; it reports
 * that it does not support moving or changing length.
 */
namespace Infragistics
{
    public class CPTextTrackerWhiteSpaceWord : CPTextTrackerWord
    {
       
        public  CPTextTrackerWhiteSpaceWord(int startPos, int length, string identifier):base(startPos, length, identifier)
        {
        }

        /// <summary>
        /// Accepts only a non-empty string whose every character is a space, carriage return,
        /// newline or tab.
        /// </summary>
        public override bool SupportsString(string val)
        {
            return IsWhiteSpace(val);
        }

        public override bool SupportsTracking {
            get
            { 
                return false; 
            }
        }
    }
}
