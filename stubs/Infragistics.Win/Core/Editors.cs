// Stands in for the embeddable editors of Infragistics.Win (EditorWithText with its DefaultEditorOwner and settings) that the code gives grid cells for their own format.
using System;

namespace Infragistics.Win
{
    public abstract class EmbeddableEditorBase
    {
        protected EmbeddableEditorBase(DefaultEditorOwner owner) { Owner = owner; }
        public DefaultEditorOwner Owner { get; }

        /// <summary>The format the owner's settings give, or null.</summary>
        public string Format { get { return Owner?.Settings?.Format; } }
    }

    public class EditorWithText : EmbeddableEditorBase
    {
        public EditorWithText() : base(null) { }
        public EditorWithText(DefaultEditorOwner owner) : base(owner) { }
    }

    public class DefaultEditorOwner
    {
        public DefaultEditorOwner() : this(new DefaultEditorOwnerSettings()) { }
        public DefaultEditorOwner(DefaultEditorOwnerSettings settings) { Settings = settings; }
        public DefaultEditorOwnerSettings Settings { get; }
    }

    public class DefaultEditorOwnerSettings
    {
        public string Format { get; set; }
        public Type DataType { get; set; }
    }
}
