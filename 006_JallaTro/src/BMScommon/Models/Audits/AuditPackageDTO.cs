using System;
using System.Collections.Generic;

namespace BMScommon.Models.Audits
{
    /// <summary>
    /// The published audits package, kept in an encrypted XML file and read from the web service
    /// as JSON.
    /// </summary>
    public class AuditPackageDTO
    {
        public int Id { get; set; }
        public int Version_No { get; set; }
        public DateTime LastUpdated { get; set; }
        public List<AuditDTO> Audits { get; set; } = new List<AuditDTO>();
    }
}
