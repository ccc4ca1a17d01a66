namespace BMScommon.Models.Audits
{
    /// <summary>An audit written by the customer in the audits editor, shown with the published ones.</summary>
    public class CustomAudit : AuditDTO
    {
    }
}
