/*
 * Adds two settings kept off the grid: RdlFilesFolderPath, which XML serialization skips, and
 * SysadmPasswordDW, which it writes.
 */
using System;
using System.Xml.Serialization;
using BMScommon.Annotations;
using BravoBex.AppSettings;

namespace BravoBex.Settings_eBoard
{
    [Serializable]
    public class MainSettingsNotInGrid : MainSettingsNotInGridCommonBase
    {
        [XmlIgnore]
        public string RdlFilesFolderPath { get; set; }
        public string SysadmPasswordDW { get; set; }
    }

}
