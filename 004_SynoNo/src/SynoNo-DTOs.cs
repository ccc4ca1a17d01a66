using System;

namespace SynoNo
{
    //Data transfer object for TorsatraAppDeploymentDetail, this class is used to get/copy details of a TORSATRA App Deployment
    public class TorsatraAppDeploymentDetail
    {
        public string SettingId { get; set; }

        public string SettingName { get; set; }

        public string SettingValue { get; set; }

        /// <summary>
        /// Both times are nullable and stay null when the detail is not file-based.
        /// </summary>
        public DateTime? CreationTime { get; set; }
        public DateTime? LastAccessTime { get; set; }

        /// <summary>
        /// Size in bytes; null when not applicable.
        /// </summary>
        public long? Size { get; set; }
    }

    //Data transfer object for Data Entry forms in TorsatraApps
    public class TorsatraControl
    {
        //FORM related properties
        [System.ComponentModel.DisplayName("Assembly")]
        public string AssemblyName { get; set; }

        [System.ComponentModel.DisplayName("Form#")]
        public int FormId { get; set; }


        [System.ComponentModel.DisplayName("Form")]
        public string FormName { get; set; }

        [System.ComponentModel.DisplayName("Form AutoScale Mode")]
        public string FormAutoScaleMode { get; set; }

        //DGV/Grid related properties
        [System.ComponentModel.DisplayName("DGV#")]
        public int? DgvId { get; set; }

        /// <summary>
        /// GridName and GridCaption default to "-" while the form-level strings default to null, so
        /// a row for a form without a grid still shows a dash in these columns.
        /// </summary>
        [System.ComponentModel.DisplayName("DGV Name")]
        public string GridName { get; set; } = "-";

        [System.ComponentModel.DisplayName("DGV Caption (Text)")]
        public string GridCaption { get; set; } = "-";


        [System.ComponentModel.DisplayName("DataSource")]
        public string GriDataSource { get; set; }


        //Misc properties
        [System.ComponentModel.DisplayName("More Info")]
        public string MoreInfo { get; set; }
    }

    //This is a data transfer object representing progress reports during documenting a TorsatraApp
    public class ProgressReport
    {
        public string Message { get; set; }

        /// <summary>
        /// Intended range is 0 to 100, though nothing here enforces it.
        /// </summary>
        public int Percentage { get; set; }  
    }
}
