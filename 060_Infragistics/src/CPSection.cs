/*
 * A keyboard command listener that also records its section id, the id of the next section, its
 * container and its index in that container.
 */
using System;

namespace Infragistics
{
    public class CPSection : CPKeyboardCommandListener
    {
        public String SectionId;
        public String NextSectionId;
        public CPSectionContainer SectionContainer;
        public int Index;

        public CPSection(string contextId, String sid, int sectionIndex, CPSectionContainer container) : base(contextId)
        {
            SectionId = sid;
            Index = sectionIndex;
            SectionContainer = container;
        }

        public override String ToString()
        {
            // Uses the runtime type name, so a section with id "nav" prints as "CPSection (nav)".
            return String.Format("{0} ({1})", GetType().Name, SectionId);
        }
    }
}
