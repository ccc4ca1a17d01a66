namespace BMScommon.Models.MonthEnd
{
    /// <summary>
    /// A task of the month-end master list: the definition that is copied into a period as a
    /// MonthEndTask.
    /// </summary>
    public class MonthEndMasterTask
    {
        public int Id { get; set; }
        public int Sequence { get; set; }
        public string Area { get; set; }
        public string Category { get; set; }
        public string Name { get; set; }
        public string Summary { get; set; }
    }
}
