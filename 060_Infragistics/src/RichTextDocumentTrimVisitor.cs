namespace Infragistics
{
	using System;
	using System.Collections.Generic;

	internal class RichTextDocumentTrimVisitor : RichTextEditorDocumentVisitor
	{
		#region Member Variables

		/// <summary>
		/// One visitor instance is cached and reused between calls; its state is reset at the end
		/// of Trim.
		/// </summary>
		static RichTextDocumentTrimVisitor _visitor;
		private string _text;
		private int _textToRemove;
		private bool _onlyConsiderText;
		private CPList _stack;
		private int _listItemIndex;
		private RichTextListStyle _listStyle;

		// helper object to have something encapsulate null as an item on the stack
		private object Empty = new object(); 

		#endregion //Member Variables

		#region Constructor

		private RichTextDocumentTrimVisitor() : base(true)
		{
			this._stack = new CPList();
		}

		#endregion //Constructor

		#region Methods

		#region Public Methods

		public static RichTextEditorDocument Trim(RichTextEditorDocument original, bool onlyConsiderText)
		{
			// is not an error to specify a document without any content
			if (original == null)
				return original;

			// Uses the cached visitor when one exists. Access to this shared instance is not
			// synchronised.
			RichTextDocumentTrimVisitor visitor = _visitor ?? new RichTextDocumentTrimVisitor();

			// only retrieve the original text once
			string text = original.PlainText;

			visitor._text = text;
			visitor._textToRemove = 0;
			visitor._onlyConsiderText = onlyConsiderText;

			// visit the document to construct the list of new blocks and count the number of
			// characters that need to be removed.
			visitor.VisitDocument(original);

			// if we visit a document, any list that is the owner of a block is put on
			// the stack but it is not evaluated so we still need to do that for the
			// blocks of the document
			visitor.EvaluateListForOwner(original.CPJSONObject, RichTextEditorDocument.BlocksField);

			// if we have anything remaining on the stack then the original document can be simplified and
			// is available at the top of the stack.
			Dictionary<string, object> topOfStack = (Dictionary<string, object>)visitor.Peek();

			// get rid of the item on the top of the stack. we don't need it at this point and
			// it simply makes it cleaner to clear/reset the visitor at this point.
			visitor.Pop(1);

			// reset the visitor internal state
			visitor._text = null;
			visitor._stack.Clear();
			visitor.Reset();

			// share the visitor instance across uses to prevent it being produced so often.
			_visitor = visitor;

			// if the visiting left the document as is, we don't need to perform the trimming
			// unless the original document has blocks that don't need a repair.
			if (topOfStack == original.JSONObject && 
				(original.Blocks == null || original.Blocks.Count == 0 || RichTextNeedsBlocksVisitor.NeedsBlocks(original.Blocks)))
				return original;

			// recompute the length based on the textToRemove to avoid out of bounds errors
			// this can occur if the original huge blob had some text, a newline and some more text
			// but didn't add the final new line.
			int textToRemove = System.Math.Min(text.Length, visitor._textToRemove);

			// if we're removing the entire text, we should remove the document if nothing remains from the visiting
			if (topOfStack == null && textToRemove == text.Length)
				return null;

			CPList newBlocks = topOfStack == null ? null : (CPList)topOfStack[RichTextEditorDocument.BlocksField];

			// Blocks are dropped when the plain text alone describes the content.
			if (RichTextNeedsBlocksVisitor.NeedsBlocks(newBlocks) == false)
				newBlocks = new CPList();

			return
				RichTextEditorDocument.FromTextAndBlocks(
					RichTextDocumentUtilities.RemoveTrailingNewline(textToRemove == text.Length ? "" : NativeStringUtility.Substring(text, 0, text.Length - textToRemove)),
					newBlocks);
		}

		// not sure if mobile supports generic methods so i opted for not creating an extension method
		private Dictionary<string, object> ShallowClone(Dictionary<string, object> json)
		{
			CPList propKeys = NativeJSONUtility.GetKeys(json);
			Dictionary<string, object> clone = new Dictionary<string, object>();
			
			for (int i = 0; i < propKeys.Count; i++)
			{
				string key = (string)propKeys[i];
				object value = json[key];
				clone[key] = value;
			}
			
			return clone;
		}
		#endregion //Public Methods

		#region Private Methods

		#region Push
		/// <summary>
		/// cancel marks that the current list differs from its original and must be rebuilt;
		/// ProcessList reads this through IsCancelled.
		/// </summary>
		private void Push(object o, bool cancel)
		{
			// keep track of nulls in our stack
			if (o == null)
				o = Empty;

			this._stack.Add(o);

			if (cancel)
				this.Cancel();
		}
		#endregion //Push

		#region Pop
		private void Pop(int count)
		{
			int size = this._stack.Count;
			if (count == 1)
			{
				this._stack.RemoveAt(size - 1);
			}
			else
			{
				this._stack.RemoveRange(size - count, count);
			}
		}
		#endregion //Pop

		#region Peek
		private object Peek()
		{
			if (this._stack.Count == 0)
				return null;

			object o = this._stack[this._stack.Count - 1];
			return o == this.Empty ? null : o;
		}
		#endregion //Peek

		#endregion //Private Methods

		#region Visitation Methods

		#region VisitRun
		public override void VisitRun(CPJSONObject r)
		{
			int offset = r.ResolveIntegerForKey(RichTextEditorDocument.OffsetKey);
			int length = r.ResolveIntegerForKey(RichTextEditorDocument.LengthKey);

			string runText;
			// A run starting past the end of the text is treated as a single space, so its trimmed
			// form is empty and it is removed.
			if (offset >= this._text.Length)
			{
				// Workaround for TFS143366. If handled properly in below code it's equiv to this.
				runText = " ";
			} 
			else {
				// Clamps the length so the substring stays within the text.
				if( offset + length > this._text.Length )
					length = this._text.Length - offset;

				runText = CPStringUtility.Substring(this._text, offset, length);
			}

			string replacement = RichTextDocumentUtilities.TrimStringEnd(runText);
			
			// if they're the same, we don't need to do anything
			if (CPStringUtility.AreStringsEqual(runText, replacement))
			{
				// just push the JSON for the run which will trigger a VisitBlocks or VisitInlines evaluation later
				// to determine whether the runs collection/list needs to be recreated or can be left as is
				this.Push((Dictionary<string, object>)r.JSONObject, true);
				return;
			}

			if (CPStringUtility.IsNullOrEmpty(replacement))
			{
				// if we're dealing with all whitespace between the offsets, we should increment
				// the number remove by the specified length. our knowledge of the blocks we're
				// checking has not changed so we don't need to cancel out of our processing.
				this._textToRemove += length;

				this.Push(null, false);
			}
			else
			{
				Dictionary<string, object> cloned = ShallowClone((Dictionary<string, object>)r.JSONObject);
				cloned[RichTextEditorDocument.LengthKey] = replacement.Length;
				
				// Only the trailing whitespace is counted. Example: a run "ab  " of length 4 trims
				// to length 2 and adds 2.
				this._textToRemove += length - replacement.Length;

				// push the cloned json and cancel out since we have new runs
				this.Push(cloned, true);
			}
		}
		#endregion //VisitRun

		#region VisitLineBreak
		public override void VisitLineBreak(CPJSONObject lb)
		{
			// line breaks dont have inner text but do require a break char
			this._textToRemove++;
			this.Push(null, false);
		}
		#endregion //VisitLineBreak

		#region VisitImage
		public override void VisitImage(CPJSONObject i)
		{
			// just push the JSON for the image which will trigger a VisitBlocks or VisitInlines evaluation later
			// to determine whether the runs collection/list needs to be recreated or can be left as is
			this.Push((Dictionary<string, object>)i.JSONObject, !this._onlyConsiderText);
		}
		#endregion //VisitImage

		#region VisitHorizontalRule
		public override void VisitHorizontalRule(CPJSONObject hr)
		{
			// just push the JSON for the rule which will trigger a VisitBlocks or VisitInlines evaluation later
			// to determine whether the runs collection/list needs to be recreated or can be left as is
			this.Push((Dictionary<string, object>)hr.JSONObject, !this._onlyConsiderText);
		}
		#endregion //VisitHorizontalRule

		#region VisitMention
		public override void VisitMention(CPJSONObject m)
		{
			base.VisitMention(m);
			this.EvaluateListForOwner(m, RichTextEditorDocument.InlinesKey);
		}
		#endregion //VisitMention

		#region EvaluateListForOwner
		/// <summary>
		/// Pops the list result left by visiting the owner's children and pushes the owner's
		/// result: null when all children were removed, the original when unchanged, or a clone
		/// holding the new list.
		/// </summary>
		private void EvaluateListForOwner(CPJSONObject jsonObject, string listKey)
		{
			// a list is always visited after we've processed the owner's items which have been
			// generated onto the stack so the list is at the top of the stack so we can compare it
			// against the list on the owner to see if they're the same or our list has changed.
			CPList originalList = RichTextDocumentUtilities.GetListForKey(jsonObject, listKey);
			CPList listOnStack = (CPList)this.Peek();
			this.Pop(1);

			if (listOnStack == null)
			{
				this.Push(null, false);
				return;
			}
			
			// if they're the same list or reference, we just leave the owner in-tact but
			// cancel since we shouldn't traverse any blocks to avoid reinstantiating the list.
			if (listOnStack == originalList)
			{
				this.Push((Dictionary<string, object>)jsonObject.JSONObject, true);
				return;
			}

			// recreate the owner with the same object values
			Dictionary<string, object> newObject = ShallowClone((Dictionary<string, object>)jsonObject.JSONObject);

			// but reset the list property to the new list
			newObject[listKey] = listOnStack;

			this.Push(newObject, false);
		}
		#endregion //EvaluateListForOwner

		#region VisitLink
		public override void VisitLink(CPJSONObject l)
		{
			base.VisitLink(l);
			this.EvaluateListForOwner(l, RichTextEditorDocument.InlinesKey);
        }
        #endregion //VisitLink

        #region VisitParagraph
        public override void VisitParagraph(CPJSONObject p, ParagraphStyle style)
        {
            base.VisitParagraph(p, style);
            EvaluateListForOwner(p, RichTextEditorDocument.InlinesKey);

            // A removed paragraph also takes its paragraph separator out of the text.
            if (Peek() == null)
                _textToRemove++;
        }
        #endregion //VisitParagraph

        #region VisitBlocks
        protected override void VisitBlocks(CPList blocks)
		{
			int start = this._stack.Count;
			base.VisitBlocks(blocks);

			this.ProcessList(blocks, start);
		}

		/// <summary>
		/// Turns the items pushed for one list into a single stack entry: null when the list was
		/// not changed, the list itself, or a rebuilt list.
		/// </summary>
		private void ProcessList(CPList list, int start)
		{
			// determine how many items were added for this list
			int added = this._stack.Count - start;

			// if the visiting of the blocks resulted in no changes or it changes the entire collection, 
			// keep popping the items so as not to recreate the list so it can be managed by the 
			// owner (above) but only if this isn't an empty list. if its an empty list we want to 
			// recreate the empty list so the trimming visitor catches it further up the visiting hierarchy.
			if (this.IsCancelled == false)
			{
				// just pop the item we added and push a single token to indicate it was all the same.
				this.Pop(added);
				this.Push(null, false);
				return;
			}

			// if only a single item resulted in a change in blocks we'll assume it was the last block
			if (added == 1 && this.Peek() == list[list.Count - 1])
			{
				this.Pop(1);
				this.Push(list, true);
				return;
			}

			// if the list previously had more items than the ones we add above we need to put
			// them back on the list and then reformat them so the processed ones are at the end
			for (int i = list.Count - added - 1; i >= 0; i--)
			{
				this.Push(list[i], false);
			}

			// determine the endpoint for the new additions
			int realAdditions = this._stack.Count - 1;
			CPList newOptions = new CPList();
			for (int i = 0; i < list.Count; i++)
			{
				object o = this._stack[realAdditions - i];

				// Gathering stops at the first removed item.
				if (o == this.Empty)
					break;

				newOptions.Add(o);
			}

			// reset the added so we can pop the ones we added for the re-run of this method
			this.Pop(list.Count);
			this.Push(newOptions, true);
		}

        public override void VisitInlines(CPList inlines)
		{
			int start = this._stack.Count;

            base.VisitInlines(inlines);

			this.ProcessList(inlines, start);
		}
		#endregion //VisitBlocks

        #region VisitDocument
        protected override void VisitDocument(RichTextEditorDocument document)
        {
            base.VisitDocument(document);
        }
        #endregion //VisitDocument

        #region VisitListItems
        protected override void VisitListItems(CPList items)
		{
			// if this is an numeric list we want to track the number we're dealing with
			// even if we're running a list that doesn't need to be recreated so the numbers don't
			// get thrown off. note: we need to go to the last item and work backwards in case we're
			// performing the dummy iteration in this method so we can properly reverse the items
			// according to this use of this method
			if (items != null)
				this._listItemIndex += items.Count;
			
			int start = this._stack.Count;
			base.VisitListItems(items);

			// allow this to run again as needed if the items changed but they're not all different
			// so the single item won't be that different
			this.ProcessList(items, start);
		}

		public override void VisitListItem(CPJSONObject li)
		{
			// Decremented before visiting so CurrentListItemIndex names this item's number when
			// its marker is measured.
			this._listItemIndex--;

			base.VisitListItem(li);

			this.EvaluateListForOwner(li, RichTextEditorDocument.ListItemBlocksKey);

			// if we are removing this list then we need to account for the list marker text
			// as well as the new line char. the list marker text is equal to the '1. 2. 3.' text
			// which won't be reflected in the original blocks text.
			if (this.Peek() == null)
			{
				// A removed item also removes its marker text, which the blocks do not contain but
				// the plain text does.
				string numberedText = RichTextDocumentUtilities.GetListItemMarker(this.CurrentListItemIndex, this.CurrentListStyle);
				this._textToRemove += numberedText.Length;
			}
		}

		protected RichTextListStyle CurrentListStyle { get { return _listStyle; } }
		protected int CurrentListItemIndex { get { return _listItemIndex; } }
		#endregion //VisitListItems

		#region VisitBulletList
		public override void VisitBulletList(CPJSONObject li)
		{
			// track the list style and the index only if a new style is specified
			RichTextListStyle originalStyle = _listStyle;
			int originalIndex = _listItemIndex;
			
			string listStyle = li.ResolveStringForKey(RichTextEditorDocument.ListStyleKey);
			this._listStyle = RichTextEditorDocumentVisitor.ToListStyle( listStyle, RichTextEditorDocumentVisitor.DefaultBulletListStyle );
			this._listItemIndex = li.ContainsKey(RichTextEditorDocument.ListStartKey) ? li.ResolveIntegerForKey(RichTextEditorDocument.ListStartKey) : 1;

			base.VisitBulletList(li);

			this.EvaluateListForOwner(li, RichTextEditorDocument.ListItemsKey);

			_listStyle = originalStyle;
			_listItemIndex = originalIndex;
        }
        #endregion //VisitBulletList

        #region VisitNumberList
        public override void VisitNumberList(CPJSONObject li)
        {
            // track the list style and the index only if a new style is specified
            RichTextListStyle originalStyle = _listStyle;
            int originalIndex = _listItemIndex;

            string listStyle = li.ResolveStringForKey(RichTextEditorDocument.ListStyleKey);
            this._listStyle = RichTextEditorDocumentVisitor.ToListStyle( listStyle, RichTextEditorDocumentVisitor.DefaultNumberListStyle );
            this._listItemIndex = li.ContainsKey(RichTextEditorDocument.ListStartKey) ? li.ResolveIntegerForKey(RichTextEditorDocument.ListStartKey) : 1;

            base.VisitNumberList(li);

            this.EvaluateListForOwner(li, RichTextEditorDocument.ListItemsKey);

            _listStyle = originalStyle;
            _listItemIndex = originalIndex;
        }
        #endregion //VisitNumberList

        #endregion //Visitation Methods

        #endregion //Methods
    }
}
