using System;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics
{
    /// <summary>
    /// An object that can be used to assist with 'parsing' a string and identifying words within, as well es easily 
    /// making updates to words.
    /// 
    /// TextTrackerWords provide a few important advantages. For example when making sub-string updates via the replace/insert methods
    /// the entire string usually gets rebuilt. Since we're frequently operating on a pre-identified bit of text this allows us to 
    /// avoid that frequent creation of lots of temp strings.Although this functionality was contemplated as a way to better manage
    /// dictionary entries in a rich text document it could conceivably be used to assist with any number of scenarios like handling
    /// mentions, hash tags etc.
    /// </summary>
    public class CPTextTrackerWordProcessor
    {
        #region Member Variables

        /// <summary>
        /// Words in text order. FixOffsetsAndNotify gives each word Start = end of the previous
        /// word and Index = its list position, so the words tile the text with no gaps.
        /// </summary>
        private CPList _words;
        /// <summary>
        /// Source of the id passed to CPTextTrackerWord.CreateWord. It goes up by one per created
        /// word and goes back to 0 only in Clear and Reset.
        /// </summary>
        private int _wordIdentifer; //used create unique words
        /// <summary>
        /// Assigning the delegate does not make this processor own it.
        /// </summary>
        [Weak]
        private CPTextTrackerWordProcessorDelegate _delegate;
        #endregion

        #region Constructor

        public CPTextTrackerWordProcessor()
        {
            // An empty list means no words are tracked, which TextAdded treats as "any inserted
            // text becomes new words".
            _words = new CPList();
        }

        #endregion

        #region Properties

        /// <summary>
        /// Returns all the words currently tracked by the processor
        /// </summary>
        public CPList Words
        {
            get { return _words; }
        }

        /// <summary>
        /// The delegate to notify when various word changes occur
        /// </summary>
        public CPTextTrackerWordProcessorDelegate WordTrackingDelegate
        {
            set { _delegate = (CPTextTrackerWordProcessorDelegate)value; }
            get { return (CPTextTrackerWordProcessorDelegate)_delegate; }
        }

        #endregion

        #region Public Methods

        /// <summary>
        /// Resets the tracker
        /// </summary>
        public void Clear()
        {
            // Clears the list and the id counter without sending any delegate notifications; use
            // Reset when listeners must hear about removals.
            _words.Clear();
            _wordIdentifer = 0;
        }

        /// <summary>
        /// Call when the store this engine is processing has been reset.
        /// </summary>
        /// <param name="oldFullText">The full text we were previously processing</param>
        public void Reset(string oldFullText)
        {
            // remove all the words
            for (int i = this._words.Count - 1; i > -1; i--)
            {
                // Removal notifications resolve against the old text, since the words' positions
                // refer to it.
                WordRemoved((CPTextTrackerWord)_words[i], oldFullText);
            }
            // The list is cleared only after every word has been reported, because WordRemoved
            // reads each word.
            _words.Clear();

            if (_delegate != null)
            {
                // Listeners get the now-empty list with an empty text.
                _delegate.WordsUpdated(_words, "");
            }

            // Ids restart at 0, so ids can repeat across a Reset.
            _wordIdentifer = 0;
        }

        /// <summary>
        /// Notifies the receiver that text has been added to the store's text
        /// </summary>
        /// <param name="oldFullText">The store's old text</param>
        /// <param name="newFullText">The store's new text</param>
        /// <param name="newlyAddedText">The text that was just added</param>
        /// <param name="newlyAddedTextPos">The location where the text was added</param>
        public void TextAdded(string oldFullText, string newFullText, string newlyAddedText, int newlyAddedTextPos)
        {
            // get the words that were affected
            CPList modifiedWordsIndex = GetModifiedWords(oldFullText, newlyAddedTextPos, 0);

            // a collection to track the indexes of words affected
            // these words' offset needs to be updated
            int startUpdateIndex = 0;
            int startInsertIndex = -1; //Setting this to -1 because 0 is a valid index
            CPList wordsToInsert = null;
            int noOfWordsAffected = modifiedWordsIndex.Count;

            // No word overlaps the insert point, so no existing word needs splitting; the text
            // either starts the word list or goes in front of the first word.
            if (noOfWordsAffected == 0)
            {
                // this happens if there are no words in the dictionary, or if the new text was inserted at the start of the first word

                // is the list empty?
                if (_words.Count == 0)
                {
                    // no words yet - we should start with an empty text, any insert would make a new word.
                    startInsertIndex = 0;
                    // The whole inserted text is tokenized from its insert position;
                    // startUpdateIndex stays 0, so every word is renumbered.
                    wordsToInsert = CreateNewWords(newlyAddedText, newlyAddedTextPos, null);
                }
                else
                {
                    // this is a weird case, in which the text is inserted in spot 0
                    string searchText = newlyAddedText;
                    CPTextTrackerWord firstWord = null;

                    // might this new character fit onto the first word?
                    int supportLength = 0;
                    // Always true here, since the empty-list case was handled above.
                    if (_words.Count > 0)
                    {
                        firstWord = (CPTextTrackerWord)_words[0];
                        // Counts how many trailing characters of the inserted text the first word
                        // can absorb. Those characters join the first word, and the rest becomes
                        // new words placed before it.
                        supportLength = firstWord.GetLengthOfCharactersSupportedAtEndOfString(searchText);
                    }

                    if (supportLength > 0)
                    {
                        // take the supported substring off.
                        searchText = NativeStringUtility.Substring(searchText, 0 , searchText.Length - supportLength);

                        // lengthen 
                        firstWord.UpdateLength(firstWord.Length + supportLength);
                        // Provisional only; FixOffsetsAndNotify recomputes Start for every word
                        // from index 0.
                        firstWord.Start -= supportLength;
                    }

                    // if we have more text to make into words do so now
                    if (searchText.Length > 0)
                    {
                        startInsertIndex = 0;
                        // The start position skips the characters taken by the first word.
                        wordsToInsert = CreateNewWords(searchText, newlyAddedTextPos + (newlyAddedText.Length - searchText.Length), null);
                    }
                }
            }
            else if (noOfWordsAffected == 1)
            {
                // we've found exactly one word, getting some new text appended.
                // The ranges [text.startIndex, word.start] and [word.end, text.endIndex] are unchanged,
                // the range [word.start, word.end] therefore has exactly doubled in length in the new string.

                CPTextTrackerWord updatedWord = (CPTextTrackerWord)modifiedWordsIndex[0];
                // Words before this one keep their offsets, so the offset fix starts here.
                startUpdateIndex = updatedWord.Index;

                // same place will it is appended?
                if (updatedWord.End == newlyAddedTextPos)
                {
                    // Appending at the word's end: if the word accepts the whole text, the word
                    // just grows and no new words are made.
                    if (updatedWord.SupportsString(newlyAddedText))
                    {
                        // all of the string is just an extension of the current end of the word - easy
                        updatedWord.UpdateLength(updatedWord.Length + newlyAddedText.Length);
                    }
                    else
                    {
                        // we don't support the whole string, so lets use the substring we support.
                        string searchText = newlyAddedText;
                        // Split the inserted text three ways: a leading part this word accepts, a
                        // trailing part the next word accepts, and a middle part that becomes new
                        // words.
                        int supportLength = updatedWord.GetLengthOfCharactersSupportedAtBeginningOfString(newlyAddedText);
                        if (supportLength > 0)
                        {
                            // extend the word a bit
                            searchText = NativeStringUtility.Substring(searchText, supportLength, searchText.Length - supportLength);
                            updatedWord.UpdateLength(updatedWord.Length + supportLength);
                        }

                        // might this new character fit onto the next word?
                        CPTextTrackerWord nextWord = null;
                        int trailingSupportLength = 0;

                        // Only look at a next word if one exists; otherwise the trailing support
                        // length stays 0.
                        if (updatedWord.Index + 1 < _words.Count)
                        {
                            nextWord = (CPTextTrackerWord)_words[updatedWord.Index + 1];
                            // The next word is asked about the end of what is left after the
                            // leading part was removed.
                            trailingSupportLength = nextWord.GetLengthOfCharactersSupportedAtEndOfString(searchText);
                        }

                        if (trailingSupportLength > 0)
                        {
                            // take the supported substring off.
                            searchText = NativeStringUtility.Substring(searchText, 0, searchText.Length - trailingSupportLength);

                            // lengthen 
                            nextWord.UpdateLength(nextWord.Length + trailingSupportLength);
                            // Provisional; Start is recomputed in FixOffsetsAndNotify.
                            nextWord.Start -= trailingSupportLength;
                        }

                        // if we have more text to make into words do so now
                        if (searchText.Length > 0)
                        {
                            // New words go right after the updated word, which keeps the list in
                            // text order.
                            startInsertIndex = updatedWord.Index + 1;
                            wordsToInsert = CreateNewWords(searchText, newlyAddedTextPos + (newlyAddedText.Length - searchText.Length), null);
                        }
                    }
                }
                // we're adding to the middle of a word
                else
                {
                    // the string supports everything up to the add point - so we don't need tp split the word
                    if (updatedWord.SupportsString(newlyAddedText))
                    {
                        // An insert inside the word that the word fully accepts only changes its
                        // length, so the word is not split.
                        updatedWord.UpdateLength(updatedWord.Length + newlyAddedText.Length);
                    }
                    else
                    {
                        // split the word in 2 and add the unsupported bit to the second word
                        int originalLength = newlyAddedTextPos - updatedWord.Start;
                        // The word's characters after the insert point, read from the old text.
                        // For example, a word with Start 10 and End 16, with text inserted at 13,
                        // keeps 3 characters, and old[13..16) (3 characters) is carried over.
                        string secondSplitString = NativeStringUtility.Substring(oldFullText, newlyAddedTextPos, updatedWord.End - newlyAddedTextPos);
                        // The word is cut back to the characters before the insert point.
                        updatedWord.UpdateLength(originalLength);

                        // The inserted text plus the cut-off tail are tokenized together, so the
                        // tail may merge with the new text.
                        string unsupportedString = newlyAddedText + secondSplitString;

                        // can we make this lengthen the string?

                        string searchText = unsupportedString;
                        // Support is measured against the inserted text only. Because searchText
                        // begins with newlyAddedText, stripping that count from its front removes
                        // the same characters.
                        int supportLength = updatedWord.GetLengthOfCharactersSupportedAtBeginningOfString(newlyAddedText);

                        if (supportLength > 0)
                        {
                            // take the bit off
                            searchText = NativeStringUtility.Substring(searchText, supportLength, searchText.Length - supportLength);
                            
                            // lengthen the word
                            updatedWord.UpdateLength(updatedWord.Length + supportLength);
                        }

                        if (searchText.Length > 0)
                        {
                            startInsertIndex = updatedWord.Index + 1;
                            // Unlike the other branches, the new words start at the insert point
                            // itself, because searchText begins with all of the inserted text.
                            wordsToInsert = CreateNewWords(searchText, newlyAddedTextPos, updatedWord);
                        }
                    }
                }
                
            }
            else
            {
                // this should not happen - if it the engine is in a very wrong state.
                BadState();
                // Leaves words and offsets untouched and sends no notifications.
                return;
            }

            // add the words
            if (wordsToInsert != null)
            {
                for (int i = 0; i < wordsToInsert.Count; i++)
                {
                    CPTextTrackerWord word = (CPTextTrackerWord)wordsToInsert[i];
                    // Each word goes in at the next index, so the new words keep their order.
                    _words.Insert(startInsertIndex, word);
                    startInsertIndex++;
                }
            }
            
            // now fix offsets
            FixOffsetsAndNotify(startUpdateIndex, newFullText, null /* oldFullText */, null /* removedWords */);
        }

        /// <summary>
        /// Notifies the receiver that text has been replaced in the store's text
        /// </summary>
        /// <param name="oldFullText">The store's old text</param>
        /// <param name="newFullText">The store's new text</param>
        /// <param name="newlyAddedText">The text that was just added</param>
        /// <param name="newlyAddedTextPos">The location where the text was added</param>
        /// <param name="replacedTextLength">The length of the text that was replaced</param>
        public void TextReplaced(string oldFullText, string newFullText, string newlyAddedText, int newlyAddedTextPos, int replacedTextLength)
        {
            // get the words that were affected
            CPList modifiedWordsIndex = GetModifiedWords(oldFullText, newlyAddedTextPos, replacedTextLength);
        
            // a collection to track the indexes of words affected
            // these words' offset needs to be updated
            int startUpdateIndex = 0;
            // Stays -1 unless new words are created.
            int startInsertIndex = -1; //Setting this to -1 because 0 is a valid index
            CPList wordsToInsert = null;
            // Set together with wordsRemoveCount; both stay at their defaults when nothing is
            // removed.
            int startRemoveIndex = -1;
            int wordsRemoveCount = 0;
            int noOfWordsAffected = modifiedWordsIndex.Count;

            // No word overlaps the replaced range, so the edit is handled as a plain insert.
            if (noOfWordsAffected == 0)
            {
                // I am calling TextAdded since there is no effect on remove
                TextAdded(oldFullText, newFullText, newlyAddedText, newlyAddedTextPos);
            }
            else if (noOfWordsAffected == 1)
            {
                // we've identified 1 affected word.
                // If we've affected at least 1 affected char
                //   - len = len - replacedTextLength
                //   - if (len = 0) remove word
                // otherwise
                //  - let j = newlyAddedTextPos - (wordA.start + len)
                //  - len = len - replacedTextLength + j
                //
                // if new or existing word DOESN't supports set(w[0] + text)
                //      - let v = text[w[0].length-(word.start+len)]
                //      - if v set(w[0]+stuff)
                //          - unsupported[text].append(text[text-v])
                //   else
                //      - strip out what we support
                //      - construct a string of unsupported[v][startIndex -
                //      - unsupported[text] +
                //

                CPTextTrackerWord updatedWord = (CPTextTrackerWord)modifiedWordsIndex[0];
                startUpdateIndex = updatedWord.Index;
                // The original length is kept because the next line shrinks the word, and the tail
                // calculation below needs the old end.
                int oldLength = updatedWord.Length;

                // take out the old bit
                updatedWord.UpdateLength(updatedWord.Length - replacedTextLength);

                // is the new bit supported?
                if (updatedWord.SupportsString(newlyAddedText))
                {
                    // just lengthen as needed
                    updatedWord.UpdateLength(updatedWord.Length + newlyAddedText.Length);
                }
                else
                {
                    string searchText = newlyAddedText;

                    // adjust to conved the non-affected bit of the removed text.
                    int remainder = newlyAddedTextPos + replacedTextLength;
                    // remainder is the end of the replaced range in the old text. If the word runs
                    // past it, that tail is moved into searchText for re-tokenizing. For example,
                    // a word with Start 4 and Length 8, with a replace at 6 of length 3, gives
                    // remainder 9, so old[9..12) (3 characters) is moved.
                    if (remainder < updatedWord.Start + oldLength)
                    {
                        // we dodn't remove everything - add the remaingin bit of the word back to the text
                        int length = (updatedWord.Start + oldLength) - remainder;
                        searchText += NativeStringUtility.Substring(oldFullText, remainder, length);

                        // shorten the word
                        updatedWord.UpdateLength(updatedWord.Length - length);
                    }

                    // can we make this lengthen the string?
                    int supportLength = updatedWord.GetLengthOfCharactersSupportedAtBeginningOfString(newlyAddedText);

                    // As in TextAdded, support is measured on newlyAddedText, which is the prefix
                    // of searchText.
                    if (supportLength > 0)
                    {
                        // remove the bit from the search string
                        searchText = NativeStringUtility.Substring(searchText, supportLength, searchText.Length - supportLength);
                                    
                        // lengthen the word
                        updatedWord.UpdateLength(updatedWord.Length + supportLength);
                    }

                    // did we delete the whole word?
                    if (updatedWord.Length == 0)
                    {
                        startRemoveIndex = updatedWord.Index;
                        wordsRemoveCount = 1;
                    }


                    // might this new character fit onto the next word?
                    CPTextTrackerWord nextWord = null;
                    int trailingSupportLength = 0;

                    // Only offer the remaining text to a next word if one exists.
                    if (updatedWord.Index + 1 < _words.Count)
                    {
                        nextWord = (CPTextTrackerWord)_words[updatedWord.Index + 1];
                        trailingSupportLength = nextWord.GetLengthOfCharactersSupportedAtEndOfString(searchText);
                    }

                    if (trailingSupportLength > 0)
                    {
                        // take the supported substring off.
                        searchText = NativeStringUtility.Substring(searchText, 0, searchText.Length - trailingSupportLength);

                        // lengthen 
                        nextWord.UpdateLength(nextWord.Length + trailingSupportLength);
                    }

                    // if we have more text to make into words do so now
                    if (searchText.Length > 0)
                    {
                        // New words go after the updated word, and they are inserted before
                        // removal happens below.
                        startInsertIndex = updatedWord.Index + 1;
                        wordsToInsert = CreateNewWords(searchText, newlyAddedTextPos + (newlyAddedText.Length - searchText.Length), null);
                    }
                }
            }
            else
            {
                // we've found several impacted words.
                // - breakdown the impacted leading word
                // - treat the trailing impacted word - we remove the same bit of content from it as we remove from the text
                // we think this is ok cause we don't know what the user did with the bit of text that we did't impact on. We may be wrong.
                // - build a string (s) from:
                //      - the unaffected portion of the leading word
                //      -  the new text
                //      - the unaffected portion of the ending word.
                // - try and shovel bits of s into the leading word, and if some remains - into it's neighbours
                // - insert any new words and adjust the center index
                // - remove any impacted words which we didn't manage to pour content into
                // - if we have other words remaining in the center index, reassert their position inf the collection and insert at the original center index.
                // - fix offsets and notify

                // split the words affected
                CPTextTrackerWord firstAffectedWord = (CPTextTrackerWord)modifiedWordsIndex[0];
                // The number of the first word's characters that lie before the change; 0 means
                // the change starts exactly at that word.
                int leadingOffset = newlyAddedTextPos - firstAffectedWord.Start;

                // general work
                startUpdateIndex = firstAffectedWord.Index;

                // split the last word
                CPTextTrackerWord lastAffectedWord = (CPTextTrackerWord)modifiedWordsIndex[modifiedWordsIndex.Count - 1];
                // The number of the last word's characters after the replaced range. That tail is
                // re-tokenized with the new text instead of being kept in the last word.
                int trailingPartLength = lastAffectedWord.End - (newlyAddedTextPos + replacedTextLength);

                // By default every affected word is removed, starting with the first.
                startRemoveIndex = firstAffectedWord.Index;

                wordsRemoveCount = modifiedWordsIndex.Count;

                string searchText = newlyAddedText;

                // don't update the last word since that may confuse the delete code below
                // instead build a new string that will go through retokenization, and there take note of the new character
                if (trailingPartLength > 0)
                {
                    string trailingPartStr = NativeStringUtility.Substring(oldFullText, lastAffectedWord.Start + (lastAffectedWord.Length - trailingPartLength), trailingPartLength);
                    searchText += trailingPartStr;
                }

                // shorten the first word, so we know where the insert the new stuff. Note that we don't yet remove it.
                if (leadingOffset > 0)
                {
                    // The first word keeps its leading part, so it is left out of the removal
                    // range.
                    startRemoveIndex += 1;
                    wordsRemoveCount -= 1;
                    // The first word is cut to the characters before the change.
                    firstAffectedWord.UpdateLength(leadingOffset /* len */);


                    // extend the word a bit - cause we might be i a position to accept the first character.
                    int supportLength = firstAffectedWord.GetLengthOfCharactersSupportedAtBeginningOfString(searchText);

                    if (supportLength > 0)
                    {
                        // rip off the supported bit from the search text
                        searchText = NativeStringUtility.Substring(searchText, supportLength, searchText.Length - supportLength);

                        // lengthen the wordB
                        firstAffectedWord.UpdateLength(firstAffectedWord.Length + supportLength);
                    }
                }

                // ok - what's left of the search text might need a final home.
                if (searchText.Length > 0)
                {
                    // updating the last word won't change it's position - we've already taken that into account
                    if (lastAffectedWord.Index + 1 < _words.Count)
                    {
                        CPTextTrackerWord nextWord = (CPTextTrackerWord)_words[lastAffectedWord.Index + 1];

                        // extend the word a bit - cause we might be in a position to accept the first character.
                        int supportLength = nextWord.GetLengthOfCharactersSupportedAtEndOfString(searchText);

                        if (supportLength > 0)
                        {
                            // take the supported substring off.
                            searchText = NativeStringUtility.Substring(searchText, 0, searchText.Length - supportLength);

                            // lengthen 
                            nextWord.UpdateLength(nextWord.Length + supportLength);
                        }
                    }


                    // if we have more text to make into words do so now
                    if (searchText.Length > 0)
                    {
                        // New words go after the last affected word, which is itself due for
                        // removal.
                        startInsertIndex = lastAffectedWord.Index + 1;
                        wordsToInsert = CreateNewWords(searchText, newlyAddedTextPos + (newlyAddedText.Length - searchText.Length), null);
                    }
                }
             }

            // Are new words created?
            if (wordsToInsert != null)
            {
                for (int i = 0; i < wordsToInsert.Count; i++)
                {
                    CPTextTrackerWord word = (CPTextTrackerWord)wordsToInsert[i];
                    // Inserting shifts list positions, but the removal below checks each word's
                    // Index field, and that field has not yet been renumbered for this edit.
                    _words.Insert(startInsertIndex, word);
                    startInsertIndex++;
                }
            }

            // are we removing any words?
            // remove any words that are in the center intersection index
            CPList removedWords = null;

            // The list is rebuilt instead of removing items in place, so the loop never skips
            // items as the list shrinks.
            if (wordsRemoveCount > 0)
            {
                removedWords = new CPList();
                CPList newWords = new CPList();
                for (int i = 0; i < _words.Count; i++)
                {
                    CPTextTrackerWord word = (CPTextTrackerWord)_words[i];
                    if (word.Index >= startRemoveIndex && i < (startRemoveIndex + wordsRemoveCount))
                    {
                        // remove this word
                        removedWords.Add(word);
                    }
                    else
                    {
                        // keep it
                        newWords.Add(word);
                    }
                }

                // The list is replaced, so a list reference obtained earlier from Words no longer
                // reflects later edits.
                _words = newWords;
            }

             // now fix offsets
            FixOffsetsAndNotify(startUpdateIndex, newFullText, oldFullText, removedWords);
        }

        /// <summary>
        /// Notifies the receiver that text has been removed from the store's text
        /// </summary>
        /// <param name="oldFullText">The store's old text</param>
        /// <param name="newFullText">The store's new text</param>
        /// <param name="textRemoveAtPos">The location from where text was removed</param>
        /// <param name="textRemovedLength">The length of the text that was removed</param>
        public void TextRemoved(string oldFullText, string newFullText, int textRemoveAtPos, int textRemovedLength)
        {

             // Removing all the text is handled as a full Reset, which sends a removal for every
             // word.
             if (newFullText.Length == 0)
             {
                 // call the conveniece method to remove everything
                 Reset(oldFullText);
                 return;
             }

            // get the words that were affected
            CPList modifiedWordsIndex = GetModifiedWords(oldFullText, textRemoveAtPos, textRemovedLength);
        
            // a collection to track the indexes of words affected
            // these words' offset needs to be updated
            int startUpdateIndex = 0; 
            int startRemoveIndex = -1;
            int wordsRemoveCount = 0;
            int noOfWordsAffected = modifiedWordsIndex.Count;

            // A removal that hits no word means the word list no longer matches the text; nothing
            // is changed or reported.
            if (noOfWordsAffected == 0)
            {
                // no word was found - the engine is in a bad state
                BadState();
                return;
            }
            else if (noOfWordsAffected == 1)
            {
                // we've found one.
                // len = len - y, check for 0 or <-- ERROR
                CPTextTrackerWord updatedWord = (CPTextTrackerWord)modifiedWordsIndex[0];
                startUpdateIndex = updatedWord.Index;
                // The removed range lies inside this one word, so only its length changes.
                updatedWord.UpdateLength(updatedWord.Length - textRemovedLength);
                // A word emptied by the removal is dropped.
                if (updatedWord.Length == 0)
                {
                    startRemoveIndex = updatedWord.Index;
                    wordsRemoveCount = 1;
                }
                else if (updatedWord.Length < 0)
                {
                    // Stops without fixing offsets or notifying.
                    BadState();
                    return;
                }
            
            }
            else
            {
                // we've identified several affected words.
                // let x = id.startIndex - wordA.start, y = wordC.start - id.endIndex
                // (note that the indexes in the collection aren't the textIndexes of the keys in the dictionary)
                // if x == 0 && y == 0 remove [wordA, wordC] from words
                // if x > 0, len = len - x
                // if y == 0, len = len - y, check for 0 or <--- ERROR
            
                // split the words affected
                CPTextTrackerWord firstAffectedWord = (CPTextTrackerWord)modifiedWordsIndex[0];

                startUpdateIndex = firstAffectedWord.Index;

                int leadingOffset = textRemoveAtPos - firstAffectedWord.Start;

                // split the last word
                CPTextTrackerWord lastAffectedWord = (CPTextTrackerWord)modifiedWordsIndex[modifiedWordsIndex.Count - 1];
                int trailingPartLength = lastAffectedWord.End - (textRemoveAtPos + textRemovedLength);

                // treat single case
                if ((leadingOffset == 0) && (trailingPartLength == 0))
                {
                    // just remove the words
                    startRemoveIndex = firstAffectedWord.Index;
                    wordsRemoveCount = modifiedWordsIndex.Count;
                }
                // treat the case in which we're removing the middle of a word 
                else if ((leadingOffset > 0) && (trailingPartLength > 0))
                {
                    // let wordA = wordC[0 : x]    - make x wordA's new length
                    // companion string = wordC[x: wordC.end] 
                    // let wordC[0 : y] = CompanionString if set(wordA.str + Companion) , else
                    // so we've paged off a substring from wordC, so wordC is in fact now a 'word' entry - done
                    // let wordB = newstring[id.start - x - 1, id.end - id.start + y]
                    // remove all the words after wordA
                    // insert wordB after wordA
                    // assert wordC
                    // fix indexes

                    // get the string we are left with after removing the text. We'll need this later to check and see if it still supports the text.
                    string trailingPartStr = NativeStringUtility.Substring(oldFullText, lastAffectedWord.Start + (lastAffectedWord.Length - trailingPartLength), trailingPartLength);

                    // The removal joins the first word's head to the last word's tail. If the
                    // first word accepts that tail, the two merge and the last word is removed
                    // too.
                    if (firstAffectedWord.SupportsString(trailingPartStr))
                    {
                        // the first word supports all the string remaning from the last word - so just extend the front word and delete the back one
                        firstAffectedWord.UpdateLength(leadingOffset + trailingPartLength);
                        startRemoveIndex = firstAffectedWord.Index + 1;
                        wordsRemoveCount = modifiedWordsIndex.Count - 1;  // don't worry about removing the front one - it's been replaced
                    }
                    else
                    {
                        // the first part of the last word doesn't fit in the first word - we need to make sure to adjust the last word
                        firstAffectedWord.UpdateLength(leadingOffset);
                        lastAffectedWord.UpdateLength(trailingPartLength);

                        // we are deleting words 1 up to, but not including the last word
                        startRemoveIndex = firstAffectedWord.Index + 1;
                        // Both end words survive, so only those strictly between them are removed.
                        wordsRemoveCount = modifiedWordsIndex.Count - 2;
                    }

                }
                // ok - what's left?
                // remove leading part of [a, d..], or (a, d...]
                else
                {
                    // The removal starts at a word start, so only the last word keeps a tail.
                    if (leadingOffset == 0)
                    {
                        // the words up to the last affected one are removed.
                        // assert the lastaffected word
                        // additional = wordD[0..y] - make wd.end length = y

                        startRemoveIndex = firstAffectedWord.Index;
                        wordsRemoveCount = modifiedWordsIndex.Count - 1;
                        // The last word keeps only its tail past the removed range.
                        lastAffectedWord.UpdateLength(trailingPartLength);
                    }
                    else if (trailingPartLength == 0)
                    {
                        // the last word impacted is unchanged, and will be removed.
                        // assert wordA[0] and updated length
                        // discard (b)
                        // additional = wordD [end - x, length]
                        // if set wordA.str + additional, then wordA = wordA.str + additional

                        startRemoveIndex = firstAffectedWord.Index + 1;
                        // With no trailing part, the last word is removed along with the middle
                        // ones.
                        wordsRemoveCount = modifiedWordsIndex.Count - 1;
                        firstAffectedWord.UpdateLength(leadingOffset);

                        // is there an other word to process?
                        if (lastAffectedWord.Index + 1 < _words.Count)
                        {
                            CPTextTrackerWord wordD = (CPTextTrackerWord)_words[lastAffectedWord.Index + 1];

                            // The word after the removed range may now join the first word. wordD
                            // is resolved against the old text, where its position is still valid.
                            if (firstAffectedWord.SupportsString(wordD.ResolveWord(oldFullText)))
                            {
                                // remove the extra word - we use up all the characters
                                firstAffectedWord.UpdateLength(firstAffectedWord.Length + wordD.Length);
                                // wordD follows the removed range directly, so counting it extends
                                // the removal range by one.
                                wordsRemoveCount += 1;
                            }
                        }
                    }
                }

            }

            // are we removing any words?
            // remove any words that are in the center intersection index
            CPList removedWords = null;

            if (wordsRemoveCount > 0)
            {
                removedWords = new CPList();
                CPList newWords = new CPList();
                for (int i = 0; i < _words.Count; i++)
                {
                    CPTextTrackerWord word = (CPTextTrackerWord)_words[i];
                    // Filtering uses each word's Index from before this edit; the words have not
                    // yet been renumbered.
                    if (word.Index >= startRemoveIndex && word.Index < (startRemoveIndex + wordsRemoveCount))
                    {
                        // remove this word
                        removedWords.Add(word);
                    }
                    else
                    {
                        // keep it
                        newWords.Add(word);
                    }
                }

                _words = newWords;
            }

            // now fix offsets
            FixOffsetsAndNotify(startUpdateIndex, newFullText, oldFullText, removedWords);

        }

        #endregion
        #region Internal methods
        /// <summary>
        /// Updates the start loations of the subsequent words
        /// </summary>
        /// <param name="startIndex"></param>
        /// <param name="newFullText"></param>
        private void FixOffsetsAndNotify(int startIndex, string newFullText, string oldFullText, CPList removedWords)
        {
            // Offsets build up from the end of the word before startIndex, or from 0, so each word
            // starts where the previous one ends.
            int offset = 0;
            if (startIndex > 0)
            {
                CPTextTrackerWord previousWord = (CPTextTrackerWord)_words[startIndex - 1];
                offset = previousWord.Start + previousWord.Length;
            }

            for (int i = startIndex; i < _words.Count; i++)
            {
                CPTextTrackerWord word = (CPTextTrackerWord)_words[i];
                // Index is renumbered here; code elsewhere uses Index as the list position.
                word.Index = i;

                bool locationChanged = word.Start != offset;
                word.Start = offset;

                // The running offset is the sum of lengths. For example, lengths 3, 1 and 5 from
                // offset 0 give Starts 0, 3 and 4.
                offset += word.Length;

                // Each word gets at most one notification, with "new" taking priority over "dirty"
                // and "dirty" over "moved".
                if (word.IsNew == true)
                {
                    WordAdded(word, newFullText);
                }
                else if (word.IsDirty == true)
                {
                    WordUpdated(word, newFullText);
                }
                else if (locationChanged == true)
                {
                    WordLocationChanged(word);
                }
            }

            // send word removed notifications
            if (removedWords != null)
            {
                // Removals are reported after adds and updates, and they resolve against the old
                // text.
                for (int i = 0; i < removedWords.Count; i++)
                {
                    WordRemoved((CPTextTrackerWord)removedWords[i], oldFullText);
                }
            }

            if (_delegate != null)
            {
                // Called after each edit that reaches this point, with the current list and the
                // new text.
                _delegate.WordsUpdated(_words, newFullText);
            }
        }

        /// <summary>
        /// Returns a CPList that contains newly created words based on a given string
        /// </summary>
        /// <param name="newText">The string from which words should be created</param>
        /// <param name="startPos">The location from which the new words start</param>
        /// <returns></returns>
        private CPList CreateNewWords(string newText, int startPos, CPTextTrackerWord createdFromWord)
        {
            // Empty text gives an empty list.
            CPList newWords = new CPList();
            
            // identify individual words in the addText
            int len = newText.Length;
            int curPos = startPos;

            CPTextTrackerWord currentWord = null;

            // create a new _word
            for (int i = 0; i < len; i++)
            {
                string character = NativeStringUtility.Substring(newText, i, 1);
                // Greedy split: a new word starts whenever the current word refuses the next
                // character, so every character ends up in exactly one word.
                if (currentWord == null || currentWord.SupportsString(character) == false)
                {
                    // Every created word takes the next id, whether or not it is kept later.
                    currentWord = CPTextTrackerWord.CreateWord(curPos, 1, character, _wordIdentifer.ToString());
                    ++_wordIdentifer;
                    newWords.Add(currentWord);
                }
                else
                {
                    currentWord.UpdateLength(currentWord.Length + 1);
                }

                // Positions advance one character at a time, so consecutive new words are
                // contiguous.
                curPos++;
            }

            return newWords;
        }

        private void BadState()
        {
            return;
        }

        /// <summary>
        /// Returns a CPList of the words that are impacted based on the given string pos and the length of the modified text
        /// </summary>
        private CPList GetModifiedWords(string oldFullText, int startPos, int modifiedTextLength)
        {
            // These things needs to be computed first (
            // - find current words inside specified range
            int endPos = startPos + modifiedTextLength;
        
            // this loop find all the words that overlap the start point to the end of the added text.
            CPList impactedWordIndexes = new CPList();
            bool firstWordFound = false;
            // The count is taken before the loop; the list is not changed inside it.
            int wordCount = _words.Count;
        
            for (int i = 0; i < wordCount; i++)
            {
                CPTextTrackerWord word = (CPTextTrackerWord)_words[i];
        
                // A word is hit if it starts before the end of the range and ends at or after its
                // start. A word ending exactly at startPos therefore counts, which lets appends
                // find the word they extend. With a zero length, a word starting at startPos does
                // not count.
                if (word.Start < endPos &&  word.End >= startPos)
                {
                    impactedWordIndexes.Add(word);
                    // The hits are contiguous because the words are in text order, so scanning
                    // stops at the first miss after a hit.
                    firstWordFound = true;
                }
                else if (firstWordFound)
                {
                    // skip the rest of the series
                    break;
                }
            }
        
            return impactedWordIndexes;
        }
        #endregion
        #region Private Wordmethods
        private void WordAdded(CPTextTrackerWord word, string newFullText)
        {
            // Only tracking words are reported, but the flags are cleared for every word so it is
            // not reported again.
            if (word.SupportsTracking == true && _delegate != null)
            {
                _delegate.WordAdded(word, word.ResolveWord(newFullText));
            }

            word.IsNew = false;
            word.IsDirty = false;
        }

        private void WordUpdated(CPTextTrackerWord word, string newFullText)
        {
            if (word.SupportsTracking == true && _delegate != null)
            {
                _delegate.WordUpdated(word, word.ResolveWord(newFullText));
            }

            // Clearing IsDirty means the next offset pass reports the word only if it moves.
            word.IsDirty = false;
        }

        private void WordLocationChanged(CPTextTrackerWord word)
        {
            // Location changes leave the flags alone; FixOffsetsAndNotify detects them from Start
            // alone.
            if (word.SupportsTracking == true && _delegate != null)
            {
                _delegate.WordLocationChanged(word);
            }
        }

        private void WordRemoved(CPTextTrackerWord word, string oldFullText)
        {
            if (word.SupportsTracking == true && _delegate != null)
            {
                // The old text parameter is not passed on; the listener gets only the word.
                _delegate.WordRemoved(word);
            }
        }
        #endregion
    }

    #region Delegate
    /// <summary>
    /// The delegate protocol for the CPTextTrackerProcessor
    /// </summary>
    public interface CPTextTrackerWordProcessorDelegate
    {
        /// <summary>
        /// Called with the list of updated words when new string is being processed
        /// </summary>
        /// <param name="words">List of updated words</param>
        /// <param name="newFullText">The new full text</param>
        void WordsUpdated(CPList words, String newFullText);

        /// <summary>
        /// Called when a new word is added and if word supports tracking
        /// </summary>
        /// <param name="wordTrackingInfo">Tracking information for the word</param>
        /// <param name="word">The actual string for the word</param>
        void WordAdded(CPTextTrackerWord wordTrackingInfo, String word);

        /// <summary>
        /// Called when an existing word is updated and if word supports tracking 
        /// </summary>
        /// <param name="wordTrackingInfo">Tracking information for the word</param>
        /// <param name="word">The actual string for the word</param>
        void WordUpdated(CPTextTrackerWord wordTrackingInfo, String word);

        /// <summary>
        /// Called when the location of the word changes and if word supports tracking 
        /// </summary>
        /// <param name="wordTrackingInfo">Tracking information for the word</param>
        void WordLocationChanged(CPTextTrackerWord wordTrackingInfo);

        /// <summary>
        /// Called when a word is removed and if word supports tracking 
        /// </summary>
        /// <param name="wordTrackingInfo">Tracking information for the word</param>
        void WordRemoved(CPTextTrackerWord wordTrackingInfo);
    }
    #endregion
}
