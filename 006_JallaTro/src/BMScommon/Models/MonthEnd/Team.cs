using System.Collections.Generic;

namespace BMScommon.Models.MonthEnd
{
    /// <summary>
    /// The people who can be assigned month-end tasks in one database and site.
    /// </summary>
    public class Team : List<TeamMember>
    {
    }

    /// <summary>
    /// Name is the ERP user id, the value a task's Assignee holds.
    /// </summary>
    public class TeamMember
    {
        public int Id { get; set; }
        public string Database { get; set; }
        public string SiteId { get; set; }
        public string Name { get; set; }
    }
}
