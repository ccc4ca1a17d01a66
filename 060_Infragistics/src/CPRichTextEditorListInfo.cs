/*
 * Holds one rich text editor list's settings, fixed at construction: a public name, plus internal
 * trigger strings, list type and callbacks that fetch the list and give each item's text and id.
 */
using System;
namespace Infragistics
{
	public class CPRichTextEditorListInfo
	{
		public CPRichTextEditorListInfo (string name, string [] triggers, CPRichTextEditorListType type, StringListCallbackBlock getList, StringForObjectBlock getItemText, StringForObjectBlock getItemId)
		{
			this.Name = name;
			this.Triggers = triggers;
			this.Type = type;
			this.GetList = getList;
			this.GetItemText = getItemText;
			this.GetItemId = getItemId;
		}

		public string Name { get; private set; }
		internal StringListCallbackBlock GetList { get; private set; }
		internal StringForObjectBlock GetItemText { get; private set; }
		internal StringForObjectBlock GetItemId { get; private set; }
		internal CPRichTextEditorListType Type { get; private set; }
		internal string [] Triggers { get; private set; }
	}
}
