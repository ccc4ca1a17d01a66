using System;
using System.Linq;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_HeaderFooter Class
	/// <summary>
	/// Class to handle reading and writing the 'ChartEx' schema element.
	/// </summary>
	internal class CT_HeaderFooter
		: ISupportSetProperty
	{
		#region Constructor

		/// <summary>
		/// Constructor
		/// </summary>
		public CT_HeaderFooter()
		{
		}
		#endregion //Constructor
		#region Member Variables

		private string oddHeaderField;

		private string oddFooterField;

		private string evenHeaderField;

		private string evenFooterField;

		private string firstHeaderField;

		private string firstFooterField;

		private Nullable<bool> alignWithMarginsField;

		private Nullable<bool> differentOddEvenField;

		private Nullable<bool> differentFirstField;

		#endregion //Member Variables
		#region Public Properties

		/// <summary>
		/// Gets/sets the 'oddHeader' element.
		/// </summary>
		public string OddHeader
		{
			get
			{
				return this.oddHeaderField;
			}
			set
			{
				this.oddHeaderField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 'oddFooter' element.
		/// </summary>
		public string OddFooter
		{
			get
			{
				return this.oddFooterField;
			}
			set
			{
				this.oddFooterField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 'evenHeader' element.
		/// </summary>
		public string EvenHeader
		{
			get
			{
				return this.evenHeaderField;
			}
			set
			{
				this.evenHeaderField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 'evenFooter' element.
		/// </summary>
		public string EvenFooter
		{
			get
			{
				return this.evenFooterField;
			}
			set
			{
				this.evenFooterField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 'firstHeader' element.
		/// </summary>
		public string FirstHeader
		{
			get
			{
				return this.firstHeaderField;
			}
			set
			{
				this.firstHeaderField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 'firstFooter' element.
		/// </summary>
		public string FirstFooter
		{
			get
			{
				return this.firstFooterField;
			}
			set
			{
				this.firstFooterField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 'alignWithMargins' element.
		/// </summary>
		public Nullable<bool> AlignWithMargins
		{
			get
			{
				return this.alignWithMarginsField;
			}
			set
			{
				this.alignWithMarginsField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 'differentOddEven' element.
		/// </summary>
		public Nullable<bool> DifferentOddEven
		{
			get
			{
				return this.differentOddEvenField;
			}
			set
			{
				this.differentOddEvenField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 'differentFirst' element.
		/// </summary>
		public Nullable<bool> DifferentFirst
		{
			get
			{
				return this.differentFirstField;
			}
			set
			{
				this.differentFirstField = value;
			}
		}
		#endregion //Public Properties	

		#region Methods

		#region Read
		/// <summary>
		/// Reads an element from the 'http://schemas.microsoft.com/office/drawing/2014/chartex' schema namespace.
		/// </summary>
		/// <param name="partManager"></param>
		/// <param name="alignWithMargins">Out.The resulting 'alignWithMargins'.</param>
		/// <param name="differentOddEven">Out.The resulting 'differentOddEven'.</param>
		/// <param name="differentFirst">Out.The resulting 'differentFirst'.</param>
		internal static void Read(XmlPartManagerBase partManager, out Nullable<bool> alignWithMargins, out Nullable<bool> differentOddEven, out Nullable<bool> differentFirst)
		{
			// Each flag starts as null so that an absent attribute can be told apart from an
			// explicit false.
			alignWithMargins = default(Nullable<bool>);
			differentOddEven = default(Nullable<bool>);
			differentFirst = default(Nullable<bool>);
			// Only the three flags are read here; the six header and footer texts come in through
			// SetProperty as child elements.
			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				String localName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (localName)
				{
					case "alignWithMargins":  // alignWithMargins = Nullable<bool>
					{
						// ST_OnOff.ParseBool decides which spellings count as true or false; the
						// result is boxed to Nullable so that a present attribute always yields a
						// value.
						alignWithMargins = (Nullable<bool>)ST_OnOff.ParseBool(attr.Value);
						break;
					}					
					case "differentOddEven":  // differentOddEven = Nullable<bool>
					{
						differentOddEven = (Nullable<bool>)ST_OnOff.ParseBool(attr.Value);
						break;
					}					
					case "differentFirst":  // differentFirst = Nullable<bool>
					{
						differentFirst = (Nullable<bool>)ST_OnOff.ParseBool(attr.Value);
						break;
					}					
				}
			}
		}
		#endregion Read

		#region Write
		/// <summary>
		/// Writes an element for the 'http://schemas.microsoft.com/office/drawing/2014/chartex' schema namespace.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, String elementName, Nullable<bool> alignWithMargins = default(Nullable<bool>), Nullable<bool> differentFirst = default(Nullable<bool>), Nullable<bool> differentOddEven = default(Nullable<bool>))
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			String strValue = null;
			String attrName = null;
			// A null flag writes no attribute, so a reader falls back to the defaults in the
			// Constants region (alignWithMargins true, the others false).
			if ((alignWithMargins != null))
			{
				attrName = "alignWithMargins";
				strValue = ST_OnOff.ToString((bool)alignWithMargins);
				partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
			}

			if ((differentFirst != null))
			{
				attrName = "differentFirst";
				strValue = ST_OnOff.ToString((bool)differentFirst);
				partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
			}

			if ((differentOddEven != null))
			{
				attrName = "differentOddEven";
				strValue = ST_OnOff.ToString((bool)differentOddEven);
				partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
			}
		}
		#endregion Write
		#endregion //Methods

		#region ISupportSetProperty Implementation

		#region SetProperty
		/// <summary>
		/// Sets the specified value to the specified property.
		/// </summary>
		/// <param name="propId">Specifies the property.</param>
		/// <param name="value">Value to set.</param>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			// Each text slot is filled with "as string", so a value of another type leaves that
			// slot null, and ids this class does not handle are ignored.
			switch (propId)
			{
				case ElementPropertyIds.CT_HeaderFooter_evenFooter:
					{
						this.EvenFooter = value as string;
						break;
					}
				case ElementPropertyIds.CT_HeaderFooter_evenHeader:
					{
						this.EvenHeader = value as string;
						break;
					}
				case ElementPropertyIds.CT_HeaderFooter_firstFooter:
					{
						this.FirstFooter = value as string;
						break;
					}
				case ElementPropertyIds.CT_HeaderFooter_firstHeader:
					{
						this.FirstHeader = value as string;
						break;
					}
				case ElementPropertyIds.CT_HeaderFooter_oddFooter:
					{
						this.OddFooter = value as string;
						break;
					}
				case ElementPropertyIds.CT_HeaderFooter_oddHeader:
					{
						this.OddHeader = value as string;
						break;
					}
			}
		}
		#endregion//SetProperty
		#endregion //ISupportSetProperty Implementation

		#region Base Class Overrides

		#region ToString
		/// <summary>
		/// Returns a string representation of this instance
		/// </summary>
		public override string ToString ()
		{
			Type type = this.GetType();
			if (type == null)
			{
				return base.ToString();
			}

			return type.Name;
		}
		#endregion //ToString
		#endregion //Base Class Overrides

		#region Constants

		/// <summary>
		/// Specifies the default value for the the 'DifferentFirst' attribute.
		/// </summary>
		internal const bool DefaultDifferentFirst = false;


		/// <summary>
		/// Specifies the default value for the the 'DifferentOddEven' attribute.
		/// </summary>
		internal const bool DefaultDifferentOddEven = false;


		/// <summary>
		/// Specifies the default value for the the 'AlignWithMargins' attribute.
		/// </summary>
		internal const bool DefaultAlignWithMargins = true;
		#endregion Constants
	}

	#endregion //CT_HeaderFooter Class
}
