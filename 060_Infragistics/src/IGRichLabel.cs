/*
 * Shows rich text in a read-only FlowDocument viewer. It turns left-button gestures on tagged
 * inlines into hyperlink, mention and image click callbacks, and adds an HTML form of the
 * selection to the clipboard on copy. Mouse-down remembers the inline under the pointer and where
 * the press happened. Moving more than 16 units away or losing mouse capture forgets that inline.
 * Preview mouse-up fires a callback only if the same inline is still under the pointer. Callbacks
 * are stored by the Register methods, and the general click callback runs on every preview
 * mouse-up, whatever was hit.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;

namespace Infragistics
{
    class IGRichLabel
        : FlowDocumentScrollViewer
    {
        /// <summary>
        /// Inline pressed on at mouse-down. It is cleared by a long drag, by lost capture and at
        /// every mouse-up, so a click can fire at most once per press.
        /// </summary>
        private RichTextInline _inlineToClick;
        private ExecutionBlock _click;
        private ObjectBoolBlock _imageClick;
        private ObjectBlock _mentionClick;

        public string ContextId => _contextId;
        /// <summary>
        /// Press position, compared against later moves to tell a click from a drag-selection.
        /// </summary>
        Point _downPt;
        string _contextId;

        internal IGRichLabel(string contextId)
        {
            _contextId = contextId;
            this.Focusable = false;

            // Copy handler. It maps both selection ends back to source-model positions through the
            // attached TextDocumentPointer that the inline builders set on each element they
            // create. HTML is added only when both ends resolve and the cut sub-tree has at least
            // one block.
            this.AddHandler(DataObject.CopyingEvent, new DataObjectCopyingEventHandler((o, e) =>
            {
                var sel = this.Selection;
                if (!sel.IsEmpty)
                {
                    var start = sel.Start;
                    var end = sel.End;
                    RichTextDocumentPointer startPointer = null;
                    if (start != null && start.Parent != null) 
                    {
                        startPointer = RichTextInlineBuilderBase.GetTextDocumentPointer(start.Parent);
                    }
                    RichTextDocumentPointer endPointer = null;
                    if (end != null && end.Parent != null)
                    {
                        endPointer = RichTextInlineBuilderBase.GetTextDocumentPointer(end.Parent);
                    }
                    if (startPointer != null && endPointer != null)
                    {
                        // The offsets are character counts inside the runs. For a selection
                        // starting at index 2 of "hello" and ending before its last letter,
                        // startOffset is 2 (characters before the start) and endOffset is 1
                        // (characters after the end).
                        int startOffset = start.GetTextInRun(LogicalDirection.Backward).Length;
                        int endOffset = end.GetTextInRun(LogicalDirection.Forward).Length;
                        var subTree = RichTextDocumentSubTree.GetSubTree(startPointer, startOffset, endPointer, endOffset);
                        if (subTree != null && subTree.Blocks.Count > 0)
                        {
                            string html = RichTextDocumentUtilities.GetHtml(this.ContextId, subTree);
                            e.DataObject.SetData(DataFormats.Html, NativeUIUtility.Utility().GetHtmlStream(html));
                        }
                    }
                }
            }));

            // Registered with handledEventsToo set to true, so presses the viewer handles itself
            // for selection still arrive here. Only a left press while the viewer holds mouse
            // capture arms a click; any other press disarms it.
            this.AddHandler(UIElement.MouseDownEvent, new MouseButtonEventHandler((o, e) =>
            {
                if (e.ChangedButton == MouseButton.Left && this.IsMouseCaptured)
                {
                    _downPt = e.GetPosition(this);
                    _inlineToClick = this.GetInlineToClick(_downPt);
                }
                else
                {
                    _inlineToClick = null;
                }
            }), true);

            this.AddHandler(UIElement.MouseMoveEvent, new MouseEventHandler((o, e) =>
            {
                if (_inlineToClick != null)
                {
                    Point pt = e.GetPosition(this);
                    // Uses the larger of the two axis distances. A move of (3, 20) from the press
                    // gives 20, which exceeds 16 and cancels the pending click.
                    var maxDist = Math.Max(Math.Abs(pt.X - _downPt.X), Math.Abs(pt.Y - _downPt.Y));

                    if (maxDist > 16)
                    {
                        _inlineToClick = null;
                    }
                }
            }), true);


            this.AddHandler(UIElement.LostMouseCaptureEvent, new MouseEventHandler((o, e) =>
            {
                _inlineToClick = null;
            }), true);

            // The pending inline is taken and cleared before anything else. The click fires only
            // if hit-testing the release point finds the very same inline object.
            this.AddHandler(FrameworkElement.PreviewMouseUpEvent, new MouseButtonEventHandler((o, e) =>
            {
                RichTextInline inline = _inlineToClick;
                _inlineToClick = null;
                if (inline != null)
                {
                    RichTextInline inlineToClick = this.GetInlineToClick(e.GetPosition(this));
                    
                    if (inlineToClick == inline)
                    {
                        if (inlineToClick is RichTextHyperlink)
                        {
                            RichTextHyperlink hyperlink = (RichTextHyperlink)inlineToClick;
                            var hyperLinkAction = hyperlink.Action;
                            if (hyperLinkAction != null)
                            {
                                // Capture is released before the hyperlink action runs, and the
                                // event is marked handled only when an action exists.
                                this.ReleaseMouseCapture();
                                hyperLinkAction();
                                e.Handled = true;
                            }
                        }
                        else if (inlineToClick is RichTextMention)
                        {
                            if (_mentionClick != null)
                            {
                                var pt = e.GetPosition(this);

                                // When the release lands on a Run, the reported point is moved to
                                // the start of that run's first character. The mention callback
                                // then gets a point anchored to the text rather than to the exact
                                // click spot. This branch does not mark the event handled.
                                Run run = this.InputHitTest(pt) as Run;
                                if (run != null)
                                {
                                    pt = run.ContentStart.GetCharacterRect(LogicalDirection.Backward).Location;
                                }

                                string uid = ((RichTextMention)inlineToClick).Id;
                                _mentionClick(new RichTextMentionClickInfo(uid, new NativePoint((float)pt.X, (float)pt.Y)));
                            }
                        }
                        else if (inlineToClick is RichTextInlineImage)
                        {
                            if (_imageClick != null)
                            {
                                // The second argument is true when Shift is held during the
                                // release.
                                _imageClick(((RichTextInlineImage)inlineToClick).Image, (Keyboard.Modifiers & ModifierKeys.Shift) == ModifierKeys.Shift);
                                e.Handled = true;
                            }
                        }
                    }
                }

                if (_click != null)
                {
                    _click();
                }

            }), true);

            this.Name = "IGRichLabel";
        }

        /// <summary>
        /// Walks from the hit-tested element up the logical tree, stopping at the viewer. It
        /// returns the first RichTextInline found in an element's Tag, or null when none is found
        /// or nothing is hit.
        /// </summary>
        private RichTextInline GetInlineToClick(Point pt)
        {
            for (DependencyObject obj = this.InputHitTest(pt) as DependencyObject; obj != null && obj != this; obj = LogicalTreeHelper.GetParent(obj))
            {
                var inline = obj.GetValue(TagProperty) as RichTextInline;
                if (inline != null)
                {
                    return inline;
                }
            }
            return null;
        }

        internal void RegisterClick(ExecutionBlock block)
        {
            _click = block;
        }

        internal void RegisterImageClick(ObjectBoolBlock block)
        {
            _imageClick = block;
        }

        internal void RegisterMentionClick(ObjectBlock block)
        {
            _mentionClick = block;
        }
    }
}
