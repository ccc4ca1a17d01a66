using System.Collections.Generic;

namespace BMScommon.Models.Audits
{
    /// <summary>The areas an audit can belong to: the audits screens list an audit by its area.</summary>
    public class AuditAreas
    {
        public List<string> Areas { get; } = new List<string> { "AP Audits", "AR Audits", "Costing", "Finance", "Manufacturing", "Purchasing", "System" };
    }
}
