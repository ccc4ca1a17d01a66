/*
 * Wraps the Windows Forms DataObject and Clipboard calls; SetDataObject returns true whenever
 * Clipboard.SetDataObject returns without throwing.
 */
using System.Windows.Forms;

namespace Infragistics.Controls
{
	internal static class ClipboardHelper
	{
		public static IDataObject CreateDataObject()
		{
			return new DataObject();
		}

		public static IDataObject GetDataObject()
		{
			return System.Windows.Forms.Clipboard.GetDataObject();
		}

		public static bool SetDataObject(IDataObject data, bool copy)
		{
			Clipboard.SetDataObject(data, copy);
			return true;
		}
	}
}
