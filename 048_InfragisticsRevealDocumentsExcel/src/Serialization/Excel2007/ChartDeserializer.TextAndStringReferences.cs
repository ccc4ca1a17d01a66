namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	using OfficeOpenXml = Infragistics.Reveal.Documents.OfficeOpenXml;
	using PartManagers = Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
	using Serialization = Infragistics.Reveal.Documents.Excel.Serialization;
	using SV_XLSX_DML_Chart = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
	using System;
	using System.Collections.Generic;
	using System.IO.Packaging;

	internal partial class ChartDeserializer
	{
		#region T_CT_DispBlanksAs

		public static void LoadDispBlanksAs( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;
			// Display-blanks setting belongs only to the chart element; if the current holder is
			// not a CT_Chart the element is ignored.
			SV_XLSX_DML_Chart.CT_Chart o = Get<SV_XLSX_DML_Chart.CT_Chart>( pm, false );
			if ( o == null )
				return;

			Serialization.XLSX.ST_DispBlanksAs val;

			// The attribute value is read before the object is built, so the new CT_DispBlanksAs
			// replaces any earlier one already fully set.
			SV_XLSX_DML_Chart.CT_DispBlanksAs.Read( pm, out val );

			SV_XLSX_DML_Chart.CT_DispBlanksAs child = new SV_XLSX_DML_Chart.CT_DispBlanksAs( )
			{
				Val = val
			};

			o.DispBlanksAs = child;
		}

		#endregion  // T_CT_DispBlanksAs

		#region T_CT_Boolean

		public static void LoadShowDLblsOverMax( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;
			// As with dispBlanksAs, this flag applies only when a CT_Chart is the current holder.
			SV_XLSX_DML_Chart.CT_Chart o = Get<SV_XLSX_DML_Chart.CT_Chart>( pm, false );
			if ( o == null )
				return;

			Serialization.XLSX.CT_Boolean child = Serialization.XLSX.CT_Boolean.Read( pm, Serialization.XLSX.ElementNamespaceContext.Chart );

			o.ShowDLblsOverMax = child;
		}

		#endregion  // T_CT_Boolean

		#region T_CT_Tx

		public static void LoadTx( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			// According to the schema, 'tx' can appear as a child of the following types: CT_ChartSpace, CT_AreaSer, CT_BarSer, CT_PieSer, CT_LineSer, CT_Title, CT_BubbleSer, CT_SurfaceSer, CT_DLbl, CT_ScatterSer, CT_RadarSer, CT_TrendlineLbl, CT_DispUnitsLbl
			// Excluding CT_ChartSpace -- no need to handle because no entry is created for the element.
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;
			// The caller types checked here (title, data label, trendline label, display-units
			// label) never overlap with the series types checked by TryLoad_CT_SerTx, so at most
			// one of the two attaches an object; the series form is tried only when the first
			// returns false.
			if ( TryLoad_CT_Tx( pm ) )
				return;

			// If the current holder matches neither list, the 'tx' element is dropped and nothing
			// is pushed, so its strRef, rich or v children find no CT_Tx or CT_SerTx holder and
			// are skipped too.
			TryLoad_CT_SerTx( pm );
		}

		/// <summary>
		/// Attaches an empty CT_Tx to a title or label holder and pushes it, so the following
		/// strRef and rich handlers find it as their holder. Returns false when the current holder
		/// is none of those types.
		/// </summary>
		static bool TryLoad_CT_Tx( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase pm )
		{
			Type[] expectedTypes = new Type[]
			{
				typeof( SV_XLSX_DML_Chart.CT_Title ),
				typeof( SV_XLSX_DML_Chart.CT_DLbl ),
				typeof( SV_XLSX_DML_Chart.CT_TrendlineLbl ),
				typeof( SV_XLSX_DML_Chart.CT_DispUnitsLbl )
			};
			var currentPropertyHolder = Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( pm, expectedTypes, false );

			if ( currentPropertyHolder == null )
				return false;

			SV_XLSX_DML_Chart.CT_Tx defaultValue = new SV_XLSX_DML_Chart.CT_Tx();
			// The empty instance is attached before its children are read; the strRef and rich
			// handlers fill it in place through the stack.
			currentPropertyHolder.SetProperty( OfficeOpenXml.Core.ElementPropertyIds.tx, defaultValue );

			// CT_Tx
			//	XSD.
			//		<complexType name="CT_Tx">
			//			<sequence>
			//				<element name="strRef" type="CT_StrRef" minOccurs="0"/>
			//				<element name="rich" type="CT_TextBody"/>
			//			</sequence>
			//		</complexType>
			//		
			// ----
			Push( pm, defaultValue );
			return true;
		}
		/// <summary>
		/// Same pattern as TryLoad_CT_Tx for series holders. CT_SerTx differs from CT_Tx in
		/// carrying an inline 'v' string instead of 'rich', which is why LoadV also accepts
		/// CT_SerTx.
		/// </summary>
		static bool TryLoad_CT_SerTx( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase pm )
		{
			Type[] expectedTypes = new Type[]
			{
				typeof( SV_XLSX_DML_Chart.CT_AreaSer ),
				typeof( SV_XLSX_DML_Chart.CT_BarSer ),
				typeof( SV_XLSX_DML_Chart.CT_PieSer ),
				typeof( SV_XLSX_DML_Chart.CT_LineSer ),
				typeof( SV_XLSX_DML_Chart.CT_BubbleSer ),
				typeof( SV_XLSX_DML_Chart.CT_SurfaceSer ),
				typeof( SV_XLSX_DML_Chart.CT_ScatterSer ),
				typeof( SV_XLSX_DML_Chart.CT_RadarSer )
			};
			var currentPropertyHolder = Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( pm, expectedTypes, false );

			if ( currentPropertyHolder == null )
				return false;

			SV_XLSX_DML_Chart.CT_SerTx defaultValue = new SV_XLSX_DML_Chart.CT_SerTx();
			currentPropertyHolder.SetProperty( OfficeOpenXml.Core.ElementPropertyIds.tx, defaultValue );

			// CT_SerTx
			//	XSD.
			//		<complexType name="CT_SerTx">
			//			<sequence>
			//				<element name="strRef" type="CT_StrRef" minOccurs="0"/>
			//				<element name="v" type="ST_Xstring" minOccurs="0" />
			//			</sequence>
			//		</complexType>
			//		
			// ----
			Push( pm, defaultValue );
			return true;
		}

		#endregion  // T_CT_Tx

		#region T_CT_Layout

		public static void LoadLayout( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// According to the schema, 'layout' can appear as a child of the following types: CT_Title, CT_DLbl, CT_PlotArea, CT_TrendlineLbl, CT_DispUnitsLbl, CT_Legend
			Type[] expectedTypes = new Type[]
			{
				typeof( SV_XLSX_DML_Chart.CT_Title ),
				typeof( SV_XLSX_DML_Chart.CT_DLbl ),
				typeof( SV_XLSX_DML_Chart.CT_PlotArea ),
				typeof( SV_XLSX_DML_Chart.CT_TrendlineLbl ),
				typeof( SV_XLSX_DML_Chart.CT_DispUnitsLbl ),
				typeof( SV_XLSX_DML_Chart.CT_Legend )
			};

			// Fetch the element that will receive our property assignment
			var currentPropertyHolder = Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( pm, expectedTypes, false );

			if ( currentPropertyHolder == null )
				return;

			SV_XLSX_DML_Chart.CT_Layout defaultValue = new SV_XLSX_DML_Chart.CT_Layout();
			// The layout is attached empty and then filled by the handlers of its child elements,
			// which reach it through the stack entry pushed below.
			currentPropertyHolder.SetProperty( OfficeOpenXml.Core.ElementPropertyIds.layout, defaultValue );

			// CT_Layout is optional but can possess thoroughly schemeful contents. Nearly all aspects of the layout need to be
			// persisted for fidelity. As such, we're recording the CT_Layout instance we create above in our internal stack.
			Push( pm, defaultValue );
		}

		#endregion  // T_CT_Layout

		#region T_CT_Boolean (overlay)

		public static void LoadOverlay( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// According to the schema, 'overlay' can appear as a child of the following types: CT_Legend, CT_Title
			Type[] expectedTypes = new Type[]
			{
				typeof( SV_XLSX_DML_Chart.CT_Title ),
				typeof( SV_XLSX_DML_Chart.CT_Legend )
			};

			// Fetch the element that will receive our field assignment
			var currentPropertyHolder = Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( pm, expectedTypes, false );

			if ( currentPropertyHolder == null )
				return;

			// Overlay is a leaf value, so it is read in one step and nothing is pushed.
			Serialization.XLSX.CT_Boolean boolValue = Serialization.XLSX.CT_Boolean.Read( pm, Serialization.XLSX.ElementNamespaceContext.Chart );

			currentPropertyHolder.SetProperty( OfficeOpenXml.Core.ElementPropertyIds.overlay, boolValue );
		}

		#endregion  // T_CT_Boolean (overlay)

		#region T_CT_StrRef

		public static void LoadStrRef( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// According to the schema, 'strRef' can appear as a child of the following types: CT_Tx, CT_SerTx, CT_AxDataSource
			Type[] expectedTypes = new Type[]
			{
				typeof( SV_XLSX_DML_Chart.CT_Tx ),
				typeof( SV_XLSX_DML_Chart.CT_SerTx ),
				typeof( SV_XLSX_DML_Chart.CT_AxDataSource )
			};

			var currentPropertyHolder = Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( pm, expectedTypes, false );

			if ( currentPropertyHolder == null )
				return;

			SV_XLSX_DML_Chart.CT_StrRef obj = new SV_XLSX_DML_Chart.CT_StrRef();
			// The reference is attached before 'f' and 'strCache' are read; LoadF and LoadStrCache
			// find it on the stack and fill it.
			currentPropertyHolder.SetProperty( OfficeOpenXml.Core.ElementPropertyIds.strRef, obj );

			// CT_StrRef 
			//	XSD.
			//		<complexType name="CT_StrRef">
			//			<sequence>
			//				<element name="f" type="ST_Formula" />
			//				<element name="strCache" type="CT_StrData" minOccurs="0" />
			//				<element name="extLst" type="CT_ExtensionListModify" minOccurs="0" />
			//			</sequence>
			//		</complexType>
			//
			// ----
			Push( pm, obj );
		}

		#endregion // T_CT_StrRef

		#region T_CT_TextBody (rich)

		public static void LoadRich( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// According to the schema, 'rich' can appear as a child of the following types: CT_Tx, CT_SerTx
			Type[] expectedTypes = new Type[]
			{
				typeof( SV_XLSX_DML_Chart.CT_Tx ),
				typeof( SV_XLSX_DML_Chart.CT_SerTx )
			};

			var currentPropertyHolder = Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( pm, expectedTypes, false );

			if ( currentPropertyHolder == null )
				return;

			Serialization.XLSX.DML.CT_TextBody_DML obj = new Serialization.XLSX.DML.CT_TextBody_DML();
			// Rich text is attached empty; bodyPr, lstStyle and p are added to it by LoadBodyPr,
			// LoadLstStyle and LoadP, which look for CT_TextBody_DML on the stack.
			currentPropertyHolder.SetProperty( OfficeOpenXml.Core.ElementPropertyIds.rich, obj );

			// CT_TextBody
			//	XSD.
			//		<complexType name="CT_TextBody">
			//			<sequence>
			//				<element name="bodyPr" type="CT_TextBodyProperties"/>
			//				<element name="lstStyle" type="CT_TextListStyle"/>
			//				<element name="p" type="CT_TextParagraph" minOccurs="1" maxOccurs="unbounded"/>
			//			</sequence>
			//		</complexType>
			//		
			// ----
			Push( pm, obj );
		}

		#endregion  // T_CT_TextBody (rich)

		#region T_ST_Xstring - F

		public static void LoadF( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// According to the schema, 'f' can appear as a child of the following types: CT_StrRef, CT_NumRef, CT_MultiLvlStrRef
			// NOT CT_AxDataSource as that contains the elements directly, rather than wrapped by a f element.
			Type[] expectedTypes = new Type[]
			{
				typeof( SV_XLSX_DML_Chart.CT_StrRef ),
				typeof( SV_XLSX_DML_Chart.CT_NumRef ),
				typeof( SV_XLSX_DML_Chart.CT_MultiLvlStrRef )
			};

			var currentPropertyHolder = Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( pm, expectedTypes, false );

			if ( currentPropertyHolder == null )
				return;

			// We know the current element will contain text delimiting a reference. Extract it.
			string obj = pm.XmlReadManager.CurrentElementValue;

			// Form the property hierarchy
			currentPropertyHolder.SetProperty( OfficeOpenXml.Core.ElementPropertyIds.f, obj );
		}

		#endregion  // T_ST_Xstring - F

		#region T_CT_StrData

		public static void LoadStrCache( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// As defined in the schema, 'strCache' can only appear as a child of CT_StrRef
			SV_XLSX_DML_Chart.CT_StrRef parent = Get<SV_XLSX_DML_Chart.CT_StrRef>( pm, false );
			
			if ( parent == null )
				return;

			// Pt starts as an empty list so a cache with no 'pt' children ends up with zero points
			// rather than a null list.
			SV_XLSX_DML_Chart.CT_StrData obj = new SV_XLSX_DML_Chart.CT_StrData()
			{
				Pt = new List<Serialization.XLSX.DML.Chart.CT_StrVal>( )
			};
			parent.StrCache = obj;

			// CT_StrData
			//	XSD.
			//		<complexType name="CT_StrData">
			//			<sequence>
			//				<element name="ptCount" type="CT_UnsignedInt" minOccurs="0"/>
			//				<element name="pt" type="CT_StrVal" minOccurs="0" maxOccurs="unbounded"/>
			//				<element name="extLst" type="CT_ExtensionList" minOccurs="0"/>
			//			</sequence>
			//		</complexType>
			//		
			// CT_StrData is also used as an element for other contexts, such as Lvl (CT_Lvl)
			// ----
			Push( pm, obj );
		}

		#endregion  // T_CT_StrData

		#region T_CT_UnsignedInt

		public static void LoadPtCount( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// As defined in the schema, 'ptCount' can appear as a child of the following types: CT_StrData, CT_NumData, CT_MultiLvlStrData
			Type[] expectedTypes = new Type[]
			{
				typeof( SV_XLSX_DML_Chart.CT_StrData ),
				typeof( SV_XLSX_DML_Chart.CT_NumData ),
				typeof( SV_XLSX_DML_Chart.CT_MultiLvlStrData )
			};

			// isRequired is false for CT_NumData-type, in which case this handler would cause an exception if the element is absent.
			Serialization.XLSX.CT_UnsignedInt val = Serialization.XLSX.CT_UnsignedInt.Read( pm, false );

			var currentPropertyHolder = Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( pm, expectedTypes, false );

			if ( currentPropertyHolder == null )
				return;

			// The count is stored as read; nothing here checks it against the number of 'pt'
			// elements that follow.
			currentPropertyHolder.SetProperty( OfficeOpenXml.Core.ElementPropertyIds.ptCount, val );
		}

		#endregion  // T_CT_UnsignedInt

		#region T_CT_StrVal / T_CT_NumVal

		public static void LoadPt_Chart( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// As defined in the schema, 'pt' can appear as a child of: CT_StrData, CT_NumData, CT_Lvl

			if ( TryLoad_CT_NumVal( pm ) )
				return;

			TryLoad_CT_StrVal( pm );
		}

		static bool TryLoad_CT_StrVal( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase pm )
		{
			Type[] expectedTypes = new Type[]
			{
				typeof( SV_XLSX_DML_Chart.CT_StrData ),
				typeof( SV_XLSX_DML_Chart.CT_Lvl )
			};

			var currentPropertyHolder = Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( pm, expectedTypes, false );

			if ( currentPropertyHolder == null )
				return false;

			uint idx;

			// Only the idx attribute is read here; the point's text arrives later from its 'v'
			// child through LoadV.
			SV_XLSX_DML_Chart.CT_StrVal.Read( pm, out idx );

			SV_XLSX_DML_Chart.CT_StrVal obj = new SV_XLSX_DML_Chart.CT_StrVal( )
			{
				Idx = idx
			};

			// Points are handed to the holder through SetProperty, whereas numeric points are
			// appended straight to parent.Pt; both paths push the point so its 'v' child can find
			// it.
			currentPropertyHolder.SetProperty( OfficeOpenXml.Core.ElementPropertyIds.pt, obj );

			// CT_StrVal 
			//	XSD.
			//		<complexType name="CT_StrVal">
			//			<sequence>
			//				<element name="v" type="ST_Xstring"/>
			//			</sequence>
			//			<attribute name="idx" type="ST_UnsignedIntHex" use="required"/>
			//		</complexType>
			//
			// ----
			Push( pm, obj );
			return true;
		}

		static bool TryLoad_CT_NumVal( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase pm )
		{
			// The only parent of interest here is CT_NumData, so it is fetched directly rather than through a list of expected types.
			SV_XLSX_DML_Chart.CT_NumData parent = Get<SV_XLSX_DML_Chart.CT_NumData>( pm, false );

			if ( parent == null )
				return false;

			uint idx;
			string formatCode;

			// Both attributes are read from the 'pt' element itself; formatCode is optional in the
			// schema, and the value text comes later from the 'v' child.
			SV_XLSX_DML_Chart.CT_NumVal.Read( pm, out idx, out formatCode );

			SV_XLSX_DML_Chart.CT_NumVal obj = new SV_XLSX_DML_Chart.CT_NumVal( )
			{
				Idx = idx,
				FormatCode = formatCode
			};

			// Points are appended in document order, so the list order follows the file rather
			// than idx; for example, points written as idx 2 then idx 0 stay in that order here.
			parent.Pt.Add( obj );

			// CT_NumVal 
			//	XSD.
			//		<complexType name="CT_NumVal">
			//			<sequence>
			//				<element name="v" type="ST_Xstring"/>
			//			</sequence>
			//			<attribute name="idx" type="ST_UnsignedIntHex" use="required"/>
			//			<attribute name="formatCode" type="ST_Xstring"/>
			//		</complexType>
			//
			// ----
			Push( pm, obj );
			return true;
		}

		#endregion  // T_CT_StrVal / T_CT_NumVal

		#region T_ST_Xstring - V

		public static void LoadV( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;
			
			// According to the schema, 'v' can appear as a child of the following types: CT_StrVal, CT_SerTx, CT_NumVal

			var currentPropertyHolder = Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( pm, new Type[]
				{
					typeof( SV_XLSX_DML_Chart.CT_StrVal ),
					typeof( SV_XLSX_DML_Chart.CT_SerTx ),
					typeof( SV_XLSX_DML_Chart.CT_NumVal )
				},
				false
			);

			if ( currentPropertyHolder == null )
				return;

			// We know the current element will contain a string (either text or a formula reference). Extract it.
			string obj = pm.XmlReadManager.CurrentElementValue;

			// Assign the property.
			currentPropertyHolder.SetProperty( OfficeOpenXml.Core.ElementPropertyIds.v, obj );
		}

		#endregion  // T_ST_Xstring - V

		#region T_CT_TextBodyProperties (bodyPr)

		public static void LoadBodyPr( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// As defined in the schema, 'bodyPr' can only appear as a child of CT_TextBody
			var parent = Get<Serialization.XLSX.DML.CT_TextBody_DML>( pm, false );

			if ( parent == null )
				return;

			// bodyPr has attributes, so it is read in full by the shared helper before being
			// attached; its autofit, scene3d and prstTxWarp children then find it through the push
			// below.
			Serialization.XLSX.DML.CT_TextBodyProperties_DML obj = Serialization.XLSX.SerializationUtils.Read_CT_TextBodyProperties_DML( pm );
			parent.BodyPr = obj;

			// CT_TextBodyProperties
			//	XSD.
			//		<complexType name="CT_TextBodyProperties">
			//			<sequence>
			//				<group ref="EG_TextAutofit" minOccurs="0"/>
			//				<group ref="EG_Scene3D" minOccurs="0"/>
			//				<group ref="EG_Text3D" minOccurs="0"/>
			//				<element name="extLst" type="CT_OfficeArtExtensionList" minOccurs="0"/>
			//			</sequence>
			//			<attribute name="upright" type="xsd:boolean" default="false"/>
			//		</complexType>
			//
			// ----
			Push( pm, obj );
		}

		#endregion  // T_CT_TextBodyProperties (bodyPr)

		#region T_CT_TextListStyle (lstStyle)

		public static void LoadLstStyle( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// As defined in the schema, 'lstStyle' can only appear as a child of CT_TextBody
			Serialization.XLSX.DML.CT_TextBody_DML parent = Get<Serialization.XLSX.DML.CT_TextBody_DML>( pm, false );

			if ( parent == null )
				return;

			// The list style is attached empty; its level paragraph properties are filled by later
			// handlers through the stack entry.
			Serialization.XLSX.DML.CT_TextListStyle_DML obj = new Serialization.XLSX.DML.CT_TextListStyle_DML();
			parent.LstStyle = obj;

			// CT_TextListStyle
			//	XSD.
			//		<complexType name="CT_TextListStyle">
			//			<sequence>
			//				<element name="defPPr" type="CT_TextParagraphProperties" minOccurs="0"/>
			//				<element name="lvl1pPr" type="CT_TextParagraphProperties" minOccurs="0"/>
			//				<element name="lvl2pPr" type="CT_TextParagraphProperties" minOccurs="0"/>
			//				<element name="lvl3pPr" type="CT_TextParagraphProperties" minOccurs="0"/>
			//				<element name="lvl4pPr" type="CT_TextParagraphProperties" minOccurs="0"/>
			//				<element name="lvl5pPr" type="CT_TextParagraphProperties" minOccurs="0"/>
			//				<element name="lvl6pPr" type="CT_TextParagraphProperties" minOccurs="0"/>
			//				<element name="lvl7pPr" type="CT_TextParagraphProperties" minOccurs="0"/>
			//				<element name="lvl8pPr" type="CT_TextParagraphProperties" minOccurs="0"/>
			//				<element name="lvl9pPr" type="CT_TextParagraphProperties" minOccurs="0"/>
			//				<element name="extLst" type="CT_OfficeArtExtensionList" minOccurs="0"/>
			//			</sequence>
			//		</complexType>
			//
			// ----
			Push( pm, obj );
		}

		#endregion  // T_CT_TextListStyle (lstStyle)

		#region T_CT_TextParagraph (p)

		public static void LoadP( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// As defined in the schema, 'p' can only appear as a child of CT_TextBody
			Serialization.XLSX.DML.CT_TextBody_DML parent = Get<Serialization.XLSX.DML.CT_TextBody_DML>( pm, false );

			if ( parent == null )
				return;

			Serialization.XLSX.DML.CT_TextParagraph_DML obj = new Serialization.XLSX.DML.CT_TextParagraph_DML();

			// CollType: OwnedComplexTypeCollection
			parent.P.Add( obj );

			// CT_TextParagraph 
			//	XSD.
			//		<complexType name="CT_TextParagraph">
			//			<sequence>
			//				<group ref="EG_TextRun" minOccurs="0" maxOccurs="unbounded"/>
			//				<element name="endParaRPr" type="CT_TextCharacterProperties" minOccurs="0"/>
			//			</sequence>
			//			<attribute name="rsidR" type="ST_TextRunRsid" use="optional"/> <!-- Not modeled -->
			//			<attribute name="rsidRDefault" type="ST_TextRunRsid" use="optional"/> <!-- Not modeled -->
			//			<attribute name="rsidP" type="ST_TextPRsid" use="optional"/> <!-- Not modeled -->
			//		</complexType>
			//		
			// ----
			Push( pm, obj );
		}

		#endregion  // T_CT_TextParagraph (p)

		#region T_PresetTextShape (prstTxWrap)

		public static void LoadPrstTxWarp( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			// CollType: ObjectCollection (CT_TextBodyProperties)
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// As defined in the schema, 'prstTxWarp' can only appear as a child of CT_TextBodyProperties
			Serialization.XLSX.DML.CT_TextBodyProperties_DML parent = Get<Serialization.XLSX.DML.CT_TextBodyProperties_DML>( pm, false );

			if ( parent == null )
				return;

			Serialization.XLSX.DML.ST_TextShapeType prst;

			// prst is a required attribute and is read before the object is built, so the shape
			// type is set from creation.
			Serialization.XLSX.DML.CT_PresetTextShape.Read( pm, out prst );

			Serialization.XLSX.DML.CT_PresetTextShape obj = new Serialization.XLSX.DML.CT_PresetTextShape( )
			{
				Prst = prst
			};

			parent.PrstTxWarp = obj;

			// CT_PresetTextShape
			//	XSD.
			//		<complexType name="CT_PresetTextShape">
			//			<sequence>
			//				<element name="avLst" type="CT_GeomGuideList" minOccurs="0"/>
			//			</sequence>
			//			<attribute name="prst" type="ST_TextShapeType" use="required"/>
			//		</complexType>
			//		
			// ----
			Push( pm, obj );
		}

		#endregion  // T_PresetTextShape (prstTxWrap)

		#region T_CT_TextNoAutofit (noAutofit)

		public static void LoadNoAutofit( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			// CollType: ObjectCollection (CT_TextBodyProperties)
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// As defined in the schema, 'noAutofit' can only appear as a child of CT_TextBodyProperties
			Serialization.XLSX.DML.CT_TextBodyProperties_DML parent = Get<Serialization.XLSX.DML.CT_TextBodyProperties_DML>( pm, false );

			if ( parent == null )
				return;

			Serialization.XLSX.DML.CT_TextNoAutofit obj = new Serialization.XLSX.DML.CT_TextNoAutofit();
			parent.SetProperty( OfficeOpenXml.Core.ElementPropertyIds.noAutofit, obj );

			// CT_TextNoAutofit
			//	XSD.
			//		<complexType name="CT_TextNoAutofit"/>
			// ----
		}

		#endregion  // T_CT_TextNoAutofit (noAutofit)

		#region T_CT_TextNormalAutofit (normAutofit)

		public static void LoadNormAutofit( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			// CollType: ObjectCollection (CT_TextBodyProperties)
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// As defined in the schema, 'normAutofit' can only appear as a child of CT_TextBodyProperties
			Serialization.XLSX.DML.CT_TextBodyProperties_DML parent = Get<Serialization.XLSX.DML.CT_TextBodyProperties_DML>( pm, false );

			if ( parent == null )
				return;

			System.Nullable<int> fontScale = null;
			System.Nullable<int> lnSpcReduction = null;

			// Both attributes are optional; they stay null when absent, leaving the schema
			// defaults to whoever reads the model.
			Serialization.XLSX.DML.CT_TextNormalAutofit.Read( pm, out fontScale, out lnSpcReduction );

			Serialization.XLSX.DML.CT_TextNormalAutofit obj = new Serialization.XLSX.DML.CT_TextNormalAutofit( )
			{
				FontScale = fontScale,
				LnSpcReduction = lnSpcReduction
			};

			parent.SetProperty( OfficeOpenXml.Core.ElementPropertyIds.normAutofit, obj );

			// CT_TextNormalAutofit
			//	XSD.
			//		<complexType name="CT_TextNormalAutofit">
			//			<attribute name="fontScale" type="ST_TextFontScalePercent" default="1.0"/>
			//			<attribute name="lnSpcReduction" type="ST_TextSpacingPercent" default="0.0"/>
			//		</complexType>
			//		
			// ----
		}

		#endregion  // T_CT_TextNormalAutofit (normAutofit)

		#region T_CT_TextShapeAutofit (spAutoFit)

		public static void LoadSpAutoFit( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			// CollType: ObjectCollection (CT_TextBodyProperties)
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// As defined in the schema, 'spAutoFit' can only appear as a child of CT_TextBodyProperties
			Serialization.XLSX.DML.CT_TextBodyProperties_DML parent = Get<Serialization.XLSX.DML.CT_TextBodyProperties_DML>( pm, false );

			if ( parent == null )
				return;

			Serialization.XLSX.DML.CT_TextShapeAutofit obj = new Serialization.XLSX.DML.CT_TextShapeAutofit();
			// spAutoFit has no content, so an empty instance only marks that the element was
			// present, and nothing is pushed.
			parent.SetProperty( OfficeOpenXml.Core.ElementPropertyIds.spAutoFit, obj );

			// CT_TextShapeAutofit
			//	XSD.
			//		<complexType name="CT_TextShapeAutofit"/>
			//		
			// ----
		}

		#endregion  // T_CT_TextShapeAutofit (spAutoFit)

		#region scene3d

		public static void LoadScene3d( OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
		{
			PartManagers.ObjectModelChartPartManager pm = partManager as PartManagers.ObjectModelChartPartManager;

			// According to the schema, 'scene3d' can appear as a child of the following types: CT_TextBodyProperties, CT_ShapeProperties
			Type[] expectedTypes = new Type[]
			{
				typeof( Serialization.XLSX.DML.CT_TextBodyProperties_DML ),
				typeof( Serialization.XLSX.DML.CT_ShapeProperties_DML )
			};

			// The scene object is created before the holder lookup and is discarded when no text
			// body or shape properties holder is current.
			Serialization.XLSX.DML.CT_Scene3D defaultValue = new Serialization.XLSX.DML.CT_Scene3D();

			// Fetch the element that will receive our property assignment
			var currentPropertyHolder = Serialization.XLSX.SerializationUtils.GetISupportSetPropertyImpl( pm, expectedTypes, false );

			if ( currentPropertyHolder == null )
				return;

			currentPropertyHolder.SetProperty( OfficeOpenXml.Core.ElementPropertyIds.scene3d, defaultValue );

			// Pushed so camera, light rig and backdrop children can attach to this scene instance.
			Push( pm, defaultValue );
		}

		#endregion  // scene3d
	}
}
