/*
 * Builds a tree of DescriptionTreeNode objects from dotted property paths such as "Series[2 as
 * Foo].Brush", using TypeDescriptionContext metadata to decide what each segment holds, and writes
 * that tree out as JSON. AddValue hands each path to the recursive AddValueHelper, which consumes
 * one segment per call. Named segments create or reuse child entries on a node, index segments
 * grow an array held in a DescriptionPropertyValue, and the last segment stores the converted
 * value. CreateEmptyItem supplies placeholders for missing intermediates, and CreateValue converts
 * leaf values by their known type. Values accumulate in _root across calls until ToJson serializes
 * them.
 */
using Infragistics.Reveal.Controls.Description;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    internal class PropertyEditorTreeTransformer
    {
        TypeDescriptionContext _context;


        /// <summary>
        /// Root of the accumulated tree; its Type is the type passed to the constructor.
        /// </summary>
        DescriptionTreeNode _root = new DescriptionTreeNode();
        public PropertyEditorTreeTransformer(TypeDescriptionContext context, string type)
        {
            _context = context;
            _root = new DescriptionTreeNode();
            _root.Type = type;
            new JsonDictionaryObject();
        }
        /// <summary>
        /// A null path is ignored. rootDescription names the description used to look up metadata
        /// for the path's first segment; later segments take their description from the metadata of
        /// the segment before them.
        /// </summary>
        public void AddValue(string propertyPath, object value, string rootDescription)
        {
            if (propertyPath == null)
            {
                return;
            }

            AddValueHelper(propertyPath, value,this._root, rootDescription, null);
        }

        /// <summary>
        /// Handles the first segment of propertyPath against curr, then recurses with the remaining
        /// segments joined back with dots. currDescription is the description name used to look up
        /// a named segment's metadata, and parentMeta is the enclosing segment's metadata, which
        /// index segments reuse. curr is a DescriptionTreeNode for named segments and a
        /// DescriptionPropertyValue holding an object array for index segments.
        /// </summary>
        private object AddValueHelper(string propertyPath, object value, object curr, string currDescription, TypeDescriptionMetadata parentMeta)
        {
            if (propertyPath == null)
            {
                return null;
            } 
            // Splitting on '[' as well as '.' turns "Series[2].Brush" into "Series", "2]" and
            // "Brush"; the leftover ']' is what marks a segment as an index below.
            var pathElements = propertyPath.Split(new char[] { '.', '[' });
            var currProperty = pathElements[0];
            var hasMore = pathElements.Length > 1;
            var isIndex = false;

            List<int> indices = new List<int>();
            List<string> typeOverrides = new List<string>();
            if (currProperty.Contains("]"))
            {
                isIndex = true;
                currProperty = currProperty.Replace("]", "");

                
                // Index entries are comma separated. Entries containing "as" also record a type
                // override; a bare "[2]" records the index with no override.
                foreach(var indexOverride in currProperty.Split(new char[]{','}))
                {
                    if (indexOverride.Contains("as"))
                    {
                        // Example: "2 as Foo" splits at the first "as" into index "2" and override
                        // "Foo"; Int32.Parse throws if the part before it is not a number.
                        int indexOfAs = indexOverride.IndexOf("as");
                        string idx = indexOverride.Substring(0, indexOfAs).Trim();
                        string typeOverride = indexOverride.Substring(indexOfAs+2).Trim(); // 2 is "as".length

                        indices.Add(Int32.Parse(idx));
                        typeOverrides.Add(typeOverride);
                        currDescription = typeOverride;
                        currProperty = idx;
                    }
                    else
                    {
                        indices.Add(Int32.Parse(indexOverride.Trim()));
                        typeOverrides.Add(null);
                    }
                    
                }
            }


            // Named segments look up metadata by description and property name; index segments
            // inherit the collection's metadata from the parent segment.
            TypeDescriptionMetadata meta = null;
            if (!isIndex)
            {
                meta = _context.GetMetadata(currDescription, currProperty);
            }
            else
            {
                meta = parentMeta;
            }


            if (hasMore)
            {
                if (isIndex)
                {
                    
                    // parent_array may be null here; the growth loop below treats that as an empty
                    // array.
                    object[] parent_array = (object[])((DescriptionPropertyValue)curr).Value;

                    // Each listed index, as in "Series[1,3].Brush", receives the rest of the path
                    // in turn; the rebuilt array is written back to curr after each one, so the
                    // next index starts from it.
                    for (int j = 0; j < indices.Count; j++)
                    {
                        var index = indices[j];
                        currProperty = index.ToString();
                        var typeOverride = typeOverrides[j];

                        var currIndex = Int32.Parse(currProperty.Replace("[", "").Replace("]", ""));
                        List<object> array_elements = new List<object>();
                        // Grows the array to at least index+1 entries, filling gaps with empty
                        // nodes. Example: a 1-element array with index 3 gets three new nodes at
                        // 1..3. Entries beyond the index are kept in the rebuilt array.
                        for (int i = 0; i <= currIndex || (parent_array != null && i < parent_array.Length); i++)
                        {
                            if (parent_array != null && i < parent_array.Length)
                            {
                                var obj = parent_array[i];
                                // An explicit override retypes an existing node at the target
                                // index; other existing entries are kept unchanged.
                                if (obj is DescriptionTreeNode && i == currIndex && typeOverride != null)
                                {
                                    (obj as DescriptionTreeNode).Type = typeOverride;
                                }
                                array_elements.Add(obj);
                            }
                            else
                            {
                                // Missing slots become nodes typed by the override or, without
                                // one, by the collection's element type.
                                var empty_item = CreateEmptyItem(parentMeta, true, typeOverride ?? meta.CollectionElementType);
                                if (empty_item != null)
                                {
                                    array_elements.Add(empty_item);
                                }
                            }
                        }
                        parent_array = array_elements.ToArray();

                        var item = parent_array[currIndex];
                        var moreElements = new List<string>(pathElements);
                        moreElements.RemoveAt(0);

                        // Falls back to the collection's element type only when no override is
                        // given, as with a bare index.
                        var newDescription = meta.CollectionElementType;
                        if (typeOverride != null)
                        {
                            newDescription = typeOverride;
                        }

                        // Recurses into the selected element with the remaining path, for example
                        // "Brush", using the element's description to look up its properties.
                        var result = AddValueHelper(String.Join(".", moreElements.ToArray()), value, item, newDescription, meta);
                        if (result != null)
                        {
                            parent_array[currIndex] = result;
                        }

                        ((DescriptionPropertyValue)curr).Value = parent_array;
                    }
                }
                else
                {
                    var nameValues = (DescriptionTreeNode)curr; 
                    // A missing intermediate is created only once; later paths through the same
                    // property reuse it, so values added by separate calls end up in the same
                    // subtree.
                    if(!nameValues.Has(currProperty))
                    {
                        // we don't know which type it is being read in from the DescriptionTreeNode. This will let us know.
                        nameValues.UpdateWithMeta(currProperty, CreateEmptyItem(meta, false, null), meta);
                    }
                    var obj = nameValues.Get(currProperty);
                    var moreElements = new List<string>(pathElements);
                    moreElements.RemoveAt(0);
                    // The next segment's metadata is looked up under this segment's
                    // SpecificExternalType.
                    var result = AddValueHelper(String.Join(".", moreElements.ToArray()), value, obj, meta.SpecificExternalType, meta);
                    if (result != null)
                    {
                        nameValues.UpdateWithMeta(currProperty, result, meta);
                    }
                }
            }
            else
            {

                // When the target is a DescriptionPropertyValue, the property is set on the node
                // it holds instead.
                if (curr is DescriptionPropertyValue)
                {
                    curr = ((DescriptionPropertyValue)curr).Value;
                }

                ((DescriptionTreeNode)curr).UpdateWithMeta(  currProperty,  CreateValue(value, meta), meta);


            }

            return null;
        }

        /// <summary>
        /// Lowercases only the first character, so "Brush" becomes "brush"; null stays null and an
        /// empty string stays empty.
        /// </summary>
        private string Camelize(string name)
        {
            if (name == null)
            {
                return null;
            }
            if (name.Length < 1)
            {
                return "";
            }
            return name.Substring(0, 1).ToLower() + name.Substring(1);
        }
        /// <summary>
        /// Returns null for a null value, for missing metadata and for any known type not listed,
        /// so such properties are stored as null. Object and DateTime values are stored as their
        /// string form; every other listed type keeps the value unchanged.
        /// </summary>
        private object CreateValue(object value, TypeDescriptionMetadata meta)
        {
            if (value == null)
            {
                return null;
            }
            if (meta == null)
            {
                return null;
            }
            switch (meta.KnownType)
            {
                case TypeDescriptionWellKnownType.String_Array:
                    return value;
                case TypeDescriptionWellKnownType.Boolean:
                    return value;
                case TypeDescriptionWellKnownType.Object:
                    return value.ToString();
                case TypeDescriptionWellKnownType.Number:
                    return value;
                case TypeDescriptionWellKnownType.Currency:
                    return value;
                case TypeDescriptionWellKnownType.DescriptionCollection:
                    return value;
                case TypeDescriptionWellKnownType.DateTime:
                    return value.ToString();
                case TypeDescriptionWellKnownType.Still:
                    return value;
                case TypeDescriptionWellKnownType.Gradient:
                    return value;
                case TypeDescriptionWellKnownType.SVG:
                    return value;
                case TypeDescriptionWellKnownType.Solid:
                    return value;
                case TypeDescriptionWellKnownType.Int32:
                    return value;
                case TypeDescriptionWellKnownType.Color:
                    return value;
                case TypeDescriptionWellKnownType.TimeSpan:
                    return value;
                case TypeDescriptionWellKnownType.WebImage:
                    return value;
                case TypeDescriptionWellKnownType.Point:
                    return value;
                case TypeDescriptionWellKnownType.double_:
                    return value;
                case TypeDescriptionWellKnownType.int_:
                    return value;
                case TypeDescriptionWellKnownType.long_:
                    return value;
                case TypeDescriptionWellKnownType.float_:
                    return value;
                case TypeDescriptionWellKnownType.bool_:
                    return value;
                case TypeDescriptionWellKnownType.System_String:
                    return value;
                case TypeDescriptionWellKnownType.String:
                    return value;
                case TypeDescriptionWellKnownType.Font:
                    return value;

                default:
                    return null;
            }

        }
        /// <summary>
        /// Collection-typed properties (String_Array, DescriptionCollection) start as empty arrays,
        /// but only when isElement is false. Array elements and all other properties get a new node
        /// typed by the override, else by SpecificExternalType, else by SpecificType.
        /// </summary>
        private object CreateEmptyItem(TypeDescriptionMetadata meta, bool isElement, string descriptionTypeOverride)
        {
            if (!isElement)
            {
                switch (meta.KnownType)
                {
                    case TypeDescriptionWellKnownType.String_Array:
                        return new object[] {};
                    case TypeDescriptionWellKnownType.DescriptionCollection:
                        return new object[] {};
                }
            }


            var node = new DescriptionTreeNode();
            if (descriptionTypeOverride != null)
            {
                node.Type = descriptionTypeOverride;
            }
            else
            {
                node.Type = meta.SpecificExternalType ?? meta.SpecificType;
            }
            return node;
           
        }




        /// <summary>
        /// Produces {"descriptions": {"root": ...}} around the serialized tree; each
        /// IncreaseTabLevel is paired with a DecreaseTabLevel so the closing braces line up with
        /// their openings.
        /// </summary>
        public string ToJson()
        {
            var builder = new DescriptionSerializerBuilder();
            var serializer = new DescriptionSerializer();
            var topKeyName = "root";
            builder.AppendLine("{");
            builder.IncreaseTabLevel();


            builder.AppendLine("\"descriptions\": {");
            builder.IncreaseTabLevel();


            builder.Append("\"" + topKeyName + "\"");
            builder.Append(": ");
            serializer.SerializeTree(_context, _root, builder);

            builder.AppendLine("");

            builder.DecreaseTabLevel();
            builder.Append("}");

            builder.DecreaseTabLevel();
            builder.AppendLine("}");

            return builder.ToString();
        }
    }
}
