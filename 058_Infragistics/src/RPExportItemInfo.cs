/*
 * Holds one exportable item: its captured bitmap, title and subtitle, position (Index, PageNum),
 * kind, and inclusion and selection flags.
 */
using System.Windows.Media.Imaging;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class RPExportItemInfo
    {
        public BitmapSource Capture { get; set; }
        public string Title { get; set; }
        public string Subtitle { get; set; }
        public bool IsIncluded { get; set; }
        public bool IsSelected { get; set; }

        public bool IsWidget { get; set; }
        public RPExportDataObjectType Type { get; set; }

        public int Index { get; set; }
        public int PageNum { get; set; }

        public RPExportDataObject DataObj { get; set; }
        

        /// <summary>
        /// New items start included; IsSelected stays false and DataObj null until a caller sets
        /// them.
        /// </summary>
        public RPExportItemInfo(int index, int pageNum, bool isWidget, string slideTitle, string slideDescription, BitmapSource capture, RPExportDataObjectType type)
        {
            Capture = capture;
            Title = slideTitle;
            Subtitle = slideDescription;
            IsIncluded = true;
            Type = type;
            Index = index;
            PageNum = pageNum;
            IsWidget = isWidget;
        }
    }
}
