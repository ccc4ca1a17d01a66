/*
 * Groups a dashboard model, an attached-files location, a list of attached file names and a
 * thumbnail layout description in one mutable container.
 */
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DashboardModel.Xml
{
    public class DashboardFileContents
    {
        public DashboardModel Dashboard { get; set; }
        public string AttachedFilesLocation { get; set; }
        public List<string> AttachedFiles { get; set; }
        public DashboardLayoutDescription Thumbnail { get; set; }
    }}
