using System;
using System.Drawing;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using Infragistics.Win.Touch;

namespace Infragistics.Win.UltraWinGanttView
{
    /// <summary>
    /// Represents an editor that provides text-based data entry capabilities.  This class is a thin wrapper around the 
    /// <see cref="EditorWithText"/> and adds the ability to conditionally display an 
    /// <see cref="Infragistics.Win.ExpansionIndicatorUIElement"/> as well as indentation.
    /// </summary>
    public class ExpandableEditorWithText : EditorWithText
    {
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the ExpandableEditorWithText class.
        /// </summary>
        /// <param name="defaultOwner">The default owner of the editor.</param>
        public ExpandableEditorWithText(EmbeddableEditorOwnerBase defaultOwner)
            : base(defaultOwner)
        {
        }

        #endregion //Constructor

        #region ExpansionInfo

        /// <summary>
        /// A helper class to store expansion info for an editor element...mimics the ExpansionIndicatorUIElement
        /// </summary>
        public class ExpansionInfo
        {
            /// <summary>
            /// Initializes a new instance of the ExpansionInfo
            /// </summary>
            public ExpansionInfo()
                : this(0, false, true)
            {
            }

            /// <summary>
            /// Starts as expanded, so a parameterless ExpansionInfo (level 0, no indicator)
            /// describes an expanded top-level row.
            /// </summary>
            private bool expanded = true;

            /// <summary>
            /// Initializes a new instance of the ExpansionInfo
            /// </summary>
            /// <param name="level">The indentation level of the line on which the element will be drawn.  The 
            /// indentation level is always scaled to the <see cref="Infragistics.Win.ExpansionIndicatorUIElement"/> 
            /// and controls the location of the indicator.</param>
            /// <param name="showExpansionIndicator">A bool indicating whether or not the <see cref="Infragistics.Win.ExpansionIndicatorUIElement"/> should be drawn</param>
            /// <param name="expanded">If the ShowExpansionIndicator is true, the initial expansion state of the indicator</param>
            public ExpansionInfo(
                int level,
                bool showExpansionIndicator,
                bool expanded)
            {
                // The constructor and Initialize share one path, so a cached instance can be
                // refilled in place and still end up in the same state as a new one.
                this.Initialize(level, showExpansionIndicator, expanded);
            }

            /// <summary>
            /// Initializes the ExpansionInfo properties
            /// </summary>
            /// <param name="level">The indentation level of the line on which the element will be drawn.  The 
            /// indentation level is always scaled to the <see cref="Infragistics.Win.ExpansionIndicatorUIElement"/> 
            /// and controls the location of the indicator.</param>
            /// <param name="showExpansionIndicator">A bool indicating whether or not the <see cref="Infragistics.Win.ExpansionIndicatorUIElement"/> should be drawn</param>
            /// <param name="expanded">If the ShowExpansionIndicator is true, the initial expansion state of the indicator</param>
            public void Initialize(
                int level,
                bool showExpansionIndicator,
                bool expanded)
            {
                // Level is stored as given; negatives are not rejected here, and only GetSize
                // clamps them to zero when measuring.
                this.level = level;
                this.showExpansionIndicator = showExpansionIndicator;
                this.expanded = expanded;
            }

            private int level;

            /// <summary>
            /// The indentation level of the line on which the element will be drawn.  The indentation level 
            /// is always scaled to the <see cref="Infragistics.Win.ExpansionIndicatorUIElement"/> and
            /// controls the location of the indicator.
            /// </summary>
            /// <returns>An integer specifying the number of indentation levels indicated by the item.</returns>
            public int Level
            {
                get
                {
                    return level;
                }
                set
                {
                    level = value;
                }
            }

            private bool showExpansionIndicator;

            /// <summary>
            /// Specifies whether this editor's element will display the 
            /// <see cref="Infragistics.Win.ExpansionIndicatorUIElement"/>.
            /// </summary>
            public bool ShowExpansionIndicator
            {
                get
                {
                    return showExpansionIndicator;
                }
                set
                {
                    showExpansionIndicator = value;
                }
            }

            /// <summary>
            /// If the ShowExpansionIndicator is true, the initial expansion state of the indicator
            /// </summary>
            public bool Expanded
            {
                get
                {
                    return expanded;
                }
                set
                {
                    expanded = value;
                }
            }
        }

        #endregion //ExpansionInfo

        #region IndentationInfo

        /// <summary>
        /// A helper class to store the indentation capabilities of an editor element.
        /// </summary>
        public class IndentationInfo
        {
            /// <summary>
            /// Initializes a new instance of the IndentationInfo
            /// </summary>
            /// <param name="canIndent"></param>
            /// <param name="canOutdent"></param>
            public IndentationInfo(bool canIndent, bool canOutdent)
            {
                this.canIndent = canIndent;
                this.canOutdent = canOutdent;
            }

            /// <summary>
            /// Initializes the IndentationInfo properties
            /// </summary>
            /// <param name="canIndent"></param>
            /// <param name="canOutdent"></param>
            public void Initialize(bool canIndent, bool canOutdent)
            {
                this.canIndent = canIndent;
                this.canOutdent = canOutdent;
            }

            private bool canIndent;

            /// <summary>
            /// Gets or sets whether the associated element can be indented the length of the 
            /// <see cref="ExpansionIndicatorUIElement"/>.
            /// </summary>
            public bool CanIndent
            {
                get { return canIndent; }
                set { canIndent = value; }
            }

            /// <summary>
            /// This initializer never takes effect, because the only constructor assigns both
            /// flags.
            /// </summary>
            private bool canOutdent = true;

            /// <summary>
            /// Gets or sets whether the associated element can be outdented.
            /// </summary>
            public bool CanOutdent
            {
                get { return canOutdent; }
                set { canOutdent = value; }
            }
        }

        #endregion //IndentationInfo

        #region ExpandedStateChangingEventArgs

        /// <summary>
        /// Describes the event arguments for a event that is fired before the expanded
        /// state of a <see cref="ExpansionIndicatorUIElement"/> is changing.
        /// </summary>
        public class ExpandedStateChangingEventArgs : System.ComponentModel.CancelEventArgs
        {
            private ExpandableEditorWithTextUIElement element;
            private bool newExpandedState;
            
            internal ExpandedStateChangingEventArgs(ExpandableEditorWithTextUIElement element, bool newExpandedState)
            {
                this.element = element;
                this.newExpandedState = newExpandedState;
            }

            /// <summary>
            /// Returns the element whose indicator is changing.
            /// </summary>
            public ExpandableEditorWithTextUIElement Element
            {
                [System.Diagnostics.DebuggerStepThrough()]
                get { return this.element; }
            }

            /// <summary>
            /// Returns the new expanded state of the indicator.
            /// </summary>
            public bool NewExpandedState
            {
                [System.Diagnostics.DebuggerStepThrough()]
                get { return this.newExpandedState; }
            }
        }

        /// <summary>
        /// Represents the method that is called before the expanded
        /// state of a <see cref="ExpansionIndicatorUIElement"/> is changing.
        /// </summary>
        public delegate void ExpandedStateChangingHandler(object sender, ExpandedStateChangingEventArgs e);

        /// <summary>
        /// Raised before the expanded state of an <see cref="Infragistics.Win.ExpansionIndicatorUIElement"/> changes.
        /// </summary>
        public event ExpandedStateChangingHandler ExpandedStateChanging;

        /// <summary>
        /// With no handler attached the change goes ahead; it returns false only when a handler
        /// sets Cancel.
        /// </summary>
        internal bool FireExpandedStateChanging(ExpandableEditorWithTextUIElement element, bool expanded)
        {			
			if(this.ExpandedStateChanging != null)
			{
				ExpandedStateChangingEventArgs e = 
					new ExpandedStateChangingEventArgs(element, expanded);

				// Every subscribed handler gets the same args object, so the Cancel value left by
				// the last handler decides.
				this.ExpandedStateChanging(this, e);
				return !e.Cancel;
			}

            return true;
        }

        #endregion //ExpandedStateChangingEventArgs

        #region IndentationLevelChangingEventArgs

        /// <summary>
        /// Describes the event arguments for a event that is fired before the indentation
        /// level of an element is changing.
        /// </summary>
        public class IndentationLevelChangingEventArgs : System.ComponentModel.CancelEventArgs
        {
            private ExpandableEditorWithTextUIElement element;
            /// <summary>
            /// The -1 default is always overwritten by the constructor.
            /// </summary>
            private int delta = -1;

            internal IndentationLevelChangingEventArgs(ExpandableEditorWithTextUIElement element, int delta)
            {
                this.element = element;
                this.delta = delta;
            }

            /// <summary>
            /// Returns the element whose indentation level is changing.
            /// </summary>
            public ExpandableEditorWithTextUIElement Element
            {
                [System.Diagnostics.DebuggerStepThrough()]
                get { return this.element; }
            }

            /// <summary>
            /// Returns the change in the indentation level.
            /// </summary>
            public int Delta
            {
                [System.Diagnostics.DebuggerStepThrough()]
                get { return this.delta; }
            }
        }

        /// <summary>
        /// Represents the method that is called before the indentation
        /// level of an element is changing.
        /// </summary>
        public delegate void IndentationLevelChangingHandler(object sender, IndentationLevelChangingEventArgs e);

        /// <summary>
        /// Raised before the indentation level of an element changes, i.e. when the user
        /// drags the indentation area to indent or outdent.
        /// </summary>
        public event IndentationLevelChangingHandler IndentationLevelChanging;

        /// <summary>
        /// Same rule as the expansion event: no handler means allowed, and a handler setting Cancel
        /// makes this return false.
        /// </summary>
        internal bool FireIndentationLevelChanging(ExpandableEditorWithTextUIElement element, int delta)
        {
            if (this.IndentationLevelChanging != null)
            {
                IndentationLevelChangingEventArgs e =
                    new IndentationLevelChangingEventArgs(element, delta);

                this.IndentationLevelChanging(this, e);
                return !e.Cancel;
            }

            return true;
        }

        #endregion //IndentationLevelChangingEventArgs

        #region Base Class Overrides

        /// <summary>
        /// Returns the type of element maintained by the editor. 
        /// </summary>
        /// <returns></returns>
        public override Type GetEmbeddableElementType()
        {
            // This must name the same type that GetEmbeddableElement creates, because owners
            // compare it when deciding whether an element can be reused.
            return typeof(ExpandableEditorWithTextUIElement);
        }

        /// <summary>
        /// Returns an element suitable for display as an embeddable editor.
        /// </summary>
        /// <param name="parentElement"></param> <p class="body">Specifies the parent element for the new element.</p>
        /// <param name="owner"></param> <p class="body">Specifies the owner implementing the <see cref="EmbeddableEditorOwnerBase"/></p>
        /// <param name="ownerContext"></param> <p class="body">Identification of the editor's context within the owner.</p>
        /// <param name="includeEditElements"></param> <p class="body">Bool flag indicating whether or not to include additional elements used for editing.</p>
        /// <param name="reserveSpaceForEditElements"></param> <p class="body">Bool flag indicating whether or not to reserve space for the additional editing elements or to only use the additional space when these elements are drawn.</p>
        /// <param name="drawOuterBorders"></param> <p class="body">Bool flag indicating whether or not to display the editor's borders.</p>
        /// <param name="isToolTip"></param> <p class="body">Bool flag indicating whether or not this element will be used as a tooltip.  This may affect the appearance.</p>
        /// <param name="previousElement"></param> <p class="body">The previous element used by the owner for the same column.  If the existing element can be reused, it is returned.</p>
        /// <returns>An EmbeddableUIElementBase that represents this editor's visual element.</returns>
        public override EmbeddableUIElementBase GetEmbeddableElement(
            UIElement parentElement,
            EmbeddableEditorOwnerBase owner,
            object ownerContext,
            bool includeEditElements,
            bool reserveSpaceForEditElements,
            bool drawOuterBorders,
            bool isToolTip,
            EmbeddableUIElementBase previousElement)
        {
            ExpandableEditorWithTextUIElement existingElement = null;

            // The exact type match leaves out subclasses, so a derived element is never recycled
            // by this path.
            if (previousElement != null &&
                previousElement.GetType() == typeof(ExpandableEditorWithTextUIElement))
                existingElement = previousElement as ExpandableEditorWithTextUIElement;

            // The element currently in edit mode is reinitialized and returned even under a
            // different parent, so an active edit is not dropped by swapping elements.
            if (previousElement != null &&
                previousElement == this.ElementBeingEdited)
            {
                previousElement.Initialize(
                    owner,
                    this,
                    ownerContext,
                    includeEditElements,
                    reserveSpaceForEditElements,
                    drawOuterBorders,
                    isToolTip);

                return previousElement;
            }
            else
            {
                // Any other element is reused only under the same parent; otherwise a fresh
                // element is built.
                if (existingElement != null && 
                    existingElement.Parent == parentElement
                    && previousElement is ExpandableEditorWithTextUIElement)
                {
                    previousElement.Initialize(
                                               owner,
                                               this,
                                               ownerContext,
                                               includeEditElements,
                                               reserveSpaceForEditElements,
                                               drawOuterBorders,
                                               isToolTip);

                    return previousElement;
                }
                else
                {
                    return new ExpandableEditorWithTextUIElement(
                        parentElement,
                        owner,
                        this,
                        ownerContext,
                        includeEditElements,
                        reserveSpaceForEditElements,
                        drawOuterBorders,
                        isToolTip);
                }
            }
        }

        /// <summary>
        /// Returns the size needed to display the Editor with the given size parameters.
        /// </summary>
        /// <param name="sizeInfo"></param> <p class="body">Size information for the editor</p>
        /// <returns>The size needed to display the Editor with the given size parameters.</returns>
        protected override System.Drawing.Size GetSize(ref EmbeddableEditorBase.EditorSizeInfo sizeInfo)
        {
            int indentionAmount = 0;
            
            EmbeddableEditorOwnerBase owner = sizeInfo.Owner;
            object ownerContext = sizeInfo.OwnerContext;
            // The default instance is passed by ref for the owner to fill or replace, which is why
            // the result is cast again below.
            ExpansionInfo expansionInfo = new ExpansionInfo();
            object extendedInfo = expansionInfo;

            // Calculate the space taken up by the indentation and the expansion indicator.
            //
            if (owner.GetExtendedInfo(ownerContext, ref extendedInfo))
            {
                expansionInfo = extendedInfo as ExpansionInfo;
                // A missing ExpansionInfo counts as level 0, and a negative level is clamped to 0.
                int indentationLevel = expansionInfo != null ? Math.Max(expansionInfo.Level, 0) : 0;
                Control control = owner.GetControl(ownerContext);
                bool touchMetricsEnabled = this.AreTouchMetricsEnabled(owner, ownerContext);
                // Level + 1 always reserves one slot for the indicator, e.g. level 2 with a
                // 15-pixel area gives 3 * 15 = 45 pixels.
                indentionAmount = (indentationLevel + 1) * ExpandableEditorWithTextUIElement.GetExpansionIndicatorAreaWidth(control, touchMetricsEnabled);
            }

            // account for the extra width taken up by the indentation
            //
            if (sizeInfo.MaxTextWidth > 0)
                sizeInfo.MaxTextWidth = Math.Max(sizeInfo.MaxTextWidth - indentionAmount, 1);

            // create the total element size needed
            //
            Size calculatedSize = base.GetSize(ref sizeInfo);
            // The indentation is added back so the reported width covers indentation plus text;
            // this must use the same amount that CreateEditorElements reserves.
            calculatedSize.Width += indentionAmount;
            return calculatedSize;
        }

        #endregion //Base Class Overrides


    }// end class ExpandableEditorWithText
}// end namespace
