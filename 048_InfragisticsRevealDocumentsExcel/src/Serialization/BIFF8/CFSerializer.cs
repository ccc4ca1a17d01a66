using Infragistics.Reveal.Documents.Excel;
using Ctxt = Infragistics.Reveal.Documents.Excel.ConditionalFormatting;
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8
{
    /// <summary>
    /// This class encapsulates the logic to serialize whole CondFmt readcord from/to the XLS.
    /// </summary>
    internal class CFSerializer
    {
        private List<CONDFMTSerializer> _CONDFMTs;

        /// <summary>
        /// Creates a new instance of the <see cref="CFSerializer"/> class.
        /// </summary>
        /// <param name="ws">The <see cref="Worksheet"/> instance.</param>
        private CFSerializer(Worksheet ws)
        {
            this.Worksheet = ws;
        }

        public static CFSerializer Create(Worksheet ws)
        {
            // Returns null, not an empty serializer, when there is no worksheet or it has no
            // rules, so callers must check for null.
            if (ws == null || ws.ConditionalFormats.Count == 0)
                return null;

            var s = new CFSerializer(ws);
            s.Initialize(ws.ConditionalFormats);

            return s;
        }

        public Worksheet Worksheet { get; private set; }

        private void Initialize(Ctxt.ConditionalFormatCollection collection)
        {
            var regionDic = new Dictionary<String, CONDFMTSerializer>();
            foreach (var cond in collection) // collection is foreach'ed in the descending ordering.
            {
                // Rules whose regions print to the same A1 text share one group; different
                // orderings of the same ranges produce different keys and separate groups.
                var key = cond.RegionsToString(CellReferenceMode.A1, ignoreBadRefs: false);
                CONDFMTSerializer ser = null;
                if (regionDic.TryGetValue(key, out ser) == false)
                {
                    ser = new CONDFMTSerializer();
                    // Ids start at 1 and follow the order in which each region set is first seen.
                    ser.Id = regionDic.Count + 1;
                    ser.Regions = cond.Regions;
                    // The bounding range is worked out once, from the regions of the first rule
                    // that creates the group.
                    ser.BoundingRange = ser.UnionAllRegions();
                    regionDic.Add(key, ser);
                }

                // Add a conditon
                ser.Conditions.Add(cond);
                // Kept equal to the number of conditions after every add, so it is correct
                // whenever the loop stops.
                ser.RuleCount = ser.Conditions.Count;
            }

            // Copied to a list so that CondFmts keeps a fixed order and can be indexed.
            _CONDFMTs = new List<CONDFMTSerializer>(regionDic.Count); // to maintain the insertion order
            foreach (var ser in regionDic.Values)
            {
                _CONDFMTs.Add(ser);
            }
        }

        public IList<CONDFMTSerializer> CondFmts
        {
            get { return _CONDFMTs; }
        }
    }
}
