/*
 * Reads nothing and writes a DrawingML text body: an optional bodyPr, an optional lstStyle, then
 * every paragraph in P, in that order. SetProperty is how child objects are attached to it before
 * saving.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	internal class CT_TextBody_DML : ISupportSetProperty
	{
		#region CT_TextBody_DML

		public CT_TextBody_DML()
			: base()
			{ }
		#endregion //CT_TextBody_DML

		#region Public Properties

		public CT_TextBodyProperties_DML BodyPr { get; set; }

		public CT_TextListStyle_DML LstStyle { get; set; }

		List<CT_TextParagraph_DML> _p;

		/// <summary>
		/// The list is created on first read, so P never returns null and callers can Add to it
		/// directly.
		/// </summary>
		public List<CT_TextParagraph_DML> P { get { return _p ?? ( _p = new List<CT_TextParagraph_DML>()); } }
		#endregion //Public Properties

	#region ISupportSetProperty Members

		/// <summary>
		/// Children are written in schema order (body properties, list style, paragraphs), each
		/// nested inside the element opened here and closed at the end.
		/// </summary>
		public void Save( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName )
		{
			writer.WriteStartElement( elementName, null );

			if ( BodyPr != null )
				BodyPr.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/bodyPr" );

			if ( LstStyle != null )
				LstStyle.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lstStyle" );

			if ( P != null )
			{
				foreach ( CT_TextParagraph_DML p in P )
					p.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/p");
			}

			writer.WriteEndElement();
		}

		/// <summary>
		/// A P id appends rather than replaces, so repeated calls build the paragraph list in
		/// arrival order. A value of the wrong type is stored or added as null, and ids not handled
		/// here are ignored.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.BodyPr:
					this.BodyPr = value as CT_TextBodyProperties_DML;
					break;
				case ElementPropertyIds.LstStyle:
					this.LstStyle = value as CT_TextListStyle_DML;
					break;
				case ElementPropertyIds.P:
					this.P.Add( value as CT_TextParagraph_DML);
					break;
			}
		}
		#endregion
	}
}
