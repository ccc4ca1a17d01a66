/*
 * Extends the property list that the Infragistics property grid builds for an object by adding
 * seven Brush-typed entries, all in the "Colors" category. The list from the base generator is
 * kept unchanged, and the seven items are appended after it in a fixed order, from root through
 * part.
 */
using Infragistics.Controls.Editors;
using System.Collections.Generic;
using System.Windows.Media;

namespace CydaLin.LogicOnly.Common
{
    public class DerivedTypeDescriptor : TypeDescriptorPropertyGenerator
    {
        public override List<PropertyGridPropertyItem> GenerateProperties(object forObject, PropertyGenerationOptions generationOptions, PropertyGridPropertyItem forPropertyItem)
        {
            var myList = base.GenerateProperties(forObject, generationOptions, forPropertyItem);
            // Each property is named by a plain string, so if a matching property is renamed
            // elsewhere, the compiler does not flag this line.
            var item = new PropertyGridPropertyItem(forObject, "BrushRoot", "Colors", typeof(Brush), false, false);
            myList.Add(item);

            item = new PropertyGridPropertyItem(forObject, "BrushWorkOrderHeader", "Colors", typeof(Brush), false, false);
            myList.Add(item);

            item = new PropertyGridPropertyItem(forObject, "BrushEngMasterHeader", "Colors", typeof(Brush), false, false);
            myList.Add(item);

            item = new PropertyGridPropertyItem(forObject, "BrushSubAssembly", "Colors", typeof(Brush), false, false);
            myList.Add(item);

            item = new PropertyGridPropertyItem(forObject, "BrushOperation", "Colors", typeof(Brush), false, false);
            myList.Add(item);

            item = new PropertyGridPropertyItem(forObject, "BrushRequirement", "Colors", typeof(Brush), false, false);
            myList.Add(item);

            item = new PropertyGridPropertyItem(forObject, "BrushPart", "Colors", typeof(Brush), false, false);
            myList.Add(item);
            return myList;
        }
    }
}
