/*
 * Holds one pivot-editing instruction: its type plus the name, location, index, hierarchy flag and
 * immediate-update flag set by the constructor, with three further properties that callers fill in
 * separately.
 */
using Infragistics.ReportPlus.DashboardModel;
using System;

namespace Infragistics
{
    public class RPEditorPivotInstructions
    {
        public RPEditorPivotInstructions(RPEditorPivotInstructionType instr, string name, string location, Int32 index, Boolean hierarchy, Boolean updateImmediately)
        {
            Instruction = instr;
            Name = name;
            Index = index;
            Location = location;
            AsHiearchy = hierarchy;
            UpdateImmediately = updateImmediately;
        }

        public RPEditorPivotInstructionType Instruction { get; set; }
        public Int32 Index { get; set; }
        public String Location { get; set; }
        public String Name { get; set; }
        public Boolean AsHiearchy { get; set; }
        public Boolean UpdateImmediately { get; set; }

        /// <summary>
        /// The constructor leaves these three null; callers assign them after construction when the
        /// instruction needs them.
        /// </summary>
        public Object DroppedObject { get; set; }
        public BaseColumnSpec MovedColumn { get; set; }
        public String DateAggregation { get; set; }
    }
}
