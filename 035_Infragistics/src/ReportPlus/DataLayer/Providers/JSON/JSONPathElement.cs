using System;
using Newtonsoft.Json.Linq;
using Newtonsoft.Json;


namespace Infragistics.ReportPlus.DataLayer.Providers.JSON
{
    /// <summary>
    /// One step of a JSON path. Only the constructors set ArrayLookup, so a plain property step
    /// keeps it false.
    /// </summary>
    public class JSONPathElement
    {

        public JSONPathElement(string propertyName)
        {
            this.Name = propertyName;
        }

        /// <summary>
        /// Conditional lookup: always chains with index -1 so ArrayLookup is true and no position
        /// is picked; the item is instead the one whose AttributeName equals AttributeValue.
        /// </summary>
        public JSONPathElement(string arrayElementName, string attrName, string attrValue)
            : this(arrayElementName, -1, attrName)
        {
            //This constructor is used in conditiona lookups like position[region=north]
            this.AttributeValue = attrValue;
        }

        public JSONPathElement(string arrayElementName, int index, string attrName)
        {
            //this constructor is used when the path element uses the format arrayElementName[index][attributeName] which allows to extract the attribute value of the element dependind on its index value
            this.Name = arrayElementName;
            this.ArrayLookup = true;
            // -1 is what the conditional constructor passes when no position is given.
            this.ArrayIndex = index;
            this.AttributeName = attrName;
        }

        /// <summary>
        /// AttributeName stays null here, so the whole array item is the result.
        /// </summary>
        public JSONPathElement(string arrayElementName, int index)
        {
            this.Name = arrayElementName;
            this.ArrayLookup = true;
            this.ArrayIndex = index;
        }
        public string Name
        {
            get;
            set;
        }
        public Boolean ArrayLookup
        {
            get;
            set;
        }
        public int ArrayIndex
        {
            get;
            set;
        }
        public string AttributeName
        {
            get;
            set;
        }

        public string AttributeValue
        {
            get;
            set;
        }

    }
}
