/*
 * Holds a DrawingML style matrix as four style lists and an optional name. Read and Write deal
 * only with the name attribute and the start tag, and Write leaves the element open for the caller
 * to close. The fill list collects saveable items handed in through SetProperty. It also has
 * AdjustIndex, which splits a style index into a background flag and a zero-based position.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    #region CT_StyleMatrix
    /// <summary>
    /// CT_StyleMatrix
    /// </summary>
    internal class CT_StyleMatrix
    {
        #region Constructor
        public CT_StyleMatrix()
        {
        }
        #endregion Constructor

        #region Properties

        #region FillStyleLst
        public CT_FillStyleList FillStyleLst { get; set; }
        #endregion //FillStyleLst

        #region LnStyleLst
        public CT_LineStyleList LnStyleLst { get; set; }
        #endregion //LnStyleLst

        #region EffectStyleLst
        public CT_EffectStyleList EffectStyleLst { get; set; }
        #endregion //EffectStyleLst

        #region BgFillStyleLst
        public CT_BackgroundFillStyleList BgFillStyleLst { get; set; }
        #endregion //BgFillStyleLst

        #region Name
        public string Name { get; set; }
        #endregion //Name

        #endregion //Properties

        #region Read
        internal static void Read(XmlPartManagerBase partManager, out string name)
        {
            // name stays null when the attribute is missing, and Write then leaves it out.
            name = null;

            foreach (var att in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attrName = att.AttributeName;
                var localName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (localName)
                {
                    case "name":
                        // The value is kept as raw text, with no parsing.
                        name = att.Value;
                        break;
                    // An unknown attribute only raises an assertion in debug builds; otherwise it
                    // is skipped.
                    default:
                        //Unaccounted attribute encountered
                        System.Diagnostics.Debug.Assert(false, "Unaccounted attribute: " + name);
                        break;
                }
            }
        }
        #endregion //Read

        #region Write
        internal static void Write(XmlPartManagerBase partManager, string elementName, string name = null)
        {
            // Opens the element with prefix "a" and leaves it open; the caller must close it.
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");
            //Optional attribute
            string value = null;
            string attName = null;
            // name is optional, so a null name writes no attribute.
            if (name != null)
            {
                attName = ("name");
                value = name;
                //Write attribute
                partManager.XmlWriteManager.WriteAttribute(attName, value);
            }
        }
        #endregion //Write

		#region ToString
		public override string ToString()
		{
			return this.GetType() == null ? base.ToString() : this.GetType().Name;
		}
		#endregion //ToString
	}
    #endregion //CT_StyleMatrix

    #region CT_FillStyleList
    internal class CT_FillStyleList : ISupportSetProperty
    {
        /// <summary>
        /// Backing store for List; it stays null until the getter first creates it.
        /// </summary>
        private List<ISaveToXLSX> _list;
        public CT_FillStyleList()
        {
        }

        /// <summary>
        /// Reading the property creates the list, so it never returns null.
        /// </summary>
        public List<ISaveToXLSX> List
        {
            get
            {
                if (_list == null)
                {
                    _list = new List<ISaveToXLSX>();
                }
                return _list;
            }
        }

        #region AdjustIndex
        public static int AdjustIndex(uint value,out bool isBackground)
        {
            // Values above 1000 count as background fill indexes. For example, 1003 gives
            // isBackground true and index 2, while 2 gives false and index 1.
            isBackground = (value > 1000);            
            // A value of 0 yields -1, and 1001 yields 0 in the background range.
            int idx = (isBackground) ? (int)value - 1001 : (int)value - 1;

        
            return idx;
        }
        #endregion //AdjustIndex
        #region ToString
        public override string ToString()
        {
            return this.GetType() == null ? base.ToString() : this.GetType().Name;
        }
        #endregion //ToString

        #region ISupportSetProperty Members

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Only values that implement ISaveToXLSX are appended, in call order; anything else is
            // ignored, and the property id is not looked at.
            ISaveToXLSX insertFill = value as ISaveToXLSX;
            if(insertFill != null)
            {
                this.List.Add(insertFill);
            }
        }

        #endregion
    }
    #endregion //CT_FillStyleList
    #region CT_BackgroundFillStyleList
    /// <summary>
    /// Background fill styles share the fill list's storage, SetProperty and AdjustIndex without
    /// changes.
    /// </summary>
    internal class CT_BackgroundFillStyleList : CT_FillStyleList
    {
        public CT_BackgroundFillStyleList()
        {
        }
    }
    #endregion //CT_BackgroundFillStyleList
}
