using System;
using System.Collections.Generic;

namespace BMScommon.Models.Audits
{
    /// <summary>The customer's own audits, kept in their encrypted XML file.</summary>
    public class CustomAuditPackage
    {
        public int Version_No { get; set; }
        public DateTime LastUpdated { get; set; }
        public List<CustomAudit> Audits { get; set; } = new List<CustomAudit>();
    }
}
