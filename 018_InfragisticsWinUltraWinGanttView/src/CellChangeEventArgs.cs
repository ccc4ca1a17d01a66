using System.ComponentModel;
using Infragistics.Win;
using Infragistics.Win.UltraWinGrid;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// Event arguments for a cell change event.
	/// </summary>
	public class CellChangeEventArgs : TaskFieldInfoEventArgs
	{
		/// <summary>
		/// Stored as given and never checked for null; it is the editor whose value changed.
		/// </summary>
		private EmbeddableEditorBase editor = null;

		/// <summary>
		/// Constructor for cell change event args.
		/// </summary>
		/// <param name="taskFieldInfo">Returns the task field information.</param>
		/// <param name="editor">Editor whose value has changed.</param>
		public CellChangeEventArgs(TaskFieldInfo taskFieldInfo, EmbeddableEditorBase editor)
			: base(taskFieldInfo)
		{
			this.editor = editor;
		}

		/// <summary>
		/// Gets the editor with the value that is changed.
		/// </summary>
		public EmbeddableEditorBase Editor
		{
			get { return this.editor; }
		}
	}
}
