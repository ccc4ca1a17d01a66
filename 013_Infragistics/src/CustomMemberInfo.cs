/*
 * Resolves a member name to a public field or, failing that, a public property of an object's
 * runtime type, then reads that member from objects passed later. Lookup happens once in the
 * constructor; GetValue picks the field or property by isField.
 */
using System.Reflection;

namespace Infragistics
{
    public class CustomMemberInfo
    {
        public FieldInfo fieldInfo;
        public PropertyInfo propertyInfo;
        public bool isField = true;
        /// <summary>
        /// With a null obj or key nothing is looked up, both infos stay null and IsEmpty returns
        /// true.
        /// </summary>
        public CustomMemberInfo(object obj, string key)
        {
            if (key != null && obj != null)
            {
                // A lookup that throws is ignored, leaving the info null so the property lookup is
                // tried next.
                try
                {
                    fieldInfo = obj.GetType().GetField(key);
                }
                catch (System.Exception)
                {
                }
                if (fieldInfo != null)
                {
                    isField = true;
                    propertyInfo = null;
                }
                else
                {
                    try
                    {
                        propertyInfo = obj.GetType().GetProperty(key);

                    }
                    catch (System.Exception)
                    {
                    }

                    if (propertyInfo != null)
                    {
                        isField = false;
                        fieldInfo = null;
                    }
                }
            }
        }

        public bool IsEmpty()
        {
            return (fieldInfo == null && propertyInfo == null);
        }
        /// <summary>
        /// Returns null when neither lookup found a member.
        /// </summary>
        public object GetValue(object obj)
        {
            if (IsEmpty())
            {
                return null;
            }

            if (isField)
            {
                return fieldInfo.GetValue(obj);
            }
            else
            {
                return propertyInfo.GetValue(obj);
            }
        }
    }
}
