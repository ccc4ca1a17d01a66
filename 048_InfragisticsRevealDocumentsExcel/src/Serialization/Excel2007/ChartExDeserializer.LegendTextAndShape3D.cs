using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
#pragma warning disable 1591
    internal partial class ChartExDeserializer
    {
        #region LoadMethods
		   
		/// <summary>
		/// Processes an event for the 'legend' element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadLegend(XmlPartManagerBase partManager)
		{
			// Every Load method follows one pattern: look up the parent object on the part
			// manager's stack, attach the new element to it, then push the element so that child
			// elements find it as their parent. If the expected parent is missing, the element is
			// dropped along with everything nested under it.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 


				// parent objects (Context)
				CT_ChartEx context = Get<CT_ChartEx>(chartPartManager, true);
				if(context == null)
					return;

				// CLOSURE: reading element values
				var element = CT_LegendEx.Read(chartPartManager);
		
				// add property
				context.Legend = element;
				
				// PUSH:
				Push(chartPartManager, element);

		}

		/// <summary>
		/// Processes an event for the 'tx' element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadTx(XmlPartManagerBase partManager)
		{
			// 'tx' can appear under a chart title, a series, an axis title or an axis units label.
			// The element is set on whichever of these types the stack offers, through
			// ISupportSetProperty, so no handler is needed per parent.
			var validContexts = new [] { typeof(CT_ChartTitle), typeof(CT_Series), typeof(CT_AxisTitle), typeof(CT_AxisUnitsLabel) };

			// The element is pushed even when no valid parent accepted it. Children such as txData
			// and rich can then still find a CT_Text on the stack, although the result is not
			// attached to the model.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 

				// CLOSURE: create new element instance
				var element = new CT_Text(); 

				// PUSH: keep track of nested objects for qualified access
				SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, validContexts, false)?.SetProperty(ElementPropertyIds.Tx, element);
				Push(chartPartManager, element);

		}

		/// <summary>
		/// Processes an event for the 'tx.TxData' element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadTxData(XmlPartManagerBase partManager)
		{
			// txData is created empty here. Its text value arrives later through LoadV, which
			// looks up this instance as its parent.
			var chartPartManager = partManager as ObjectModelChartExPartManager;

			// parent objects (Context)
			CT_Text context = Get<CT_Text>(chartPartManager, true);
			// Without a CT_Text on the stack, txData is ignored. Its v child then finds no
			// CT_TextData and is ignored as well.
			if(context == null)
				return;

			// CLOSURE; create child element instance and add it to parent object
			var element = new CT_TextData();
			// Only one txData is kept per text element. A second occurrence replaces the first.
			context.TxData = element;

			// PUSH: keep track of nested objects for qualified access
			Push(chartPartManager, element);

		}

		/// <summary>
		/// Processes an event for the 'tx.TxData._rich'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadRich(XmlPartManagerBase partManager)
		{
			// 'rich' shares the CT_Text parent with txData, and each is stored in its own
			// property. Both can therefore be present on one text element.
			var chartPartManager = partManager as ObjectModelChartExPartManager;

			// parent objects (Context)
			CT_Text context = Get<CT_Text>(chartPartManager, true);
			if(context == null)
				return;

			// CLOSURE; create child element instance and add it to parent object
			var element = new CT_TextBody_DML();
			// The rich text body pushed here is the parent that bodyPr, lstStyle and p look up.
			context.Rich = element;

			// PUSH: keep track of nested objects for qualified access
			Push(chartPartManager, element);
		}

		/// <summary>
		/// Processes an event for the 'tx.TxData.v'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadV(XmlPartManagerBase partManager)
		{
			// 'v' is a leaf holding character content, so nothing is pushed.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 

			// parent objects (Context)
			CT_TextData context = Get<CT_TextData>(chartPartManager, true);
			// Text found outside a txData context is discarded.
			if (context == null)
				return;

			// read the element's text value
			var element = partManager.XmlReadManager.CurrentElementValue;

			// The raw element text is stored as read, with no trimming or conversion. If v
			// repeats, the last value wins.
			context.V = element;

		}

		/// <summary>
		/// Processes an event for the 'Tx.Tx.Rich.bodyPr'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadBodyPr(XmlPartManagerBase partManager)
		{
			// bodyPr attributes are read eagerly by the shared DML helper. Child elements such as
			// autofit, scene3d and sp3d then attach to the pushed result.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 

			

			// parent objects (Context)
			CT_TextBody_DML context = Get<CT_TextBody_DML>(chartPartManager, true);
			// A bodyPr outside a rich text body is ignored. This differs from scene3d, which also
			// accepts shape properties.
			if (context == null)
				return;

			// CLOSURE: reading element values
			var element = SerializationUtils.Read_CT_TextBodyProperties_DML(chartPartManager);

			// set on parent object
			context.BodyPr = element;

			// PUSH:
			Push(chartPartManager, element);

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.lstStyle'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadLstStyle(XmlPartManagerBase partManager)
		{
			// The list style is created empty here, and its content is filled by nested handlers.
			// Pushing it makes it a valid context for extLst.
			var chartPartManager = partManager as ObjectModelChartExPartManager;

			// parent objects (Context)
			CT_TextBody_DML context = Get<CT_TextBody_DML>(chartPartManager, true);
			if (context == null)
				return;

			// CLOSURE: reading element values
			var element = new CT_TextListStyle_DML();

			// set on parent object
			context.LstStyle = element;

			// PUSH:
			Push(chartPartManager, element);

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.p'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadP(XmlPartManagerBase partManager)
		{
			// Paragraphs accumulate in order of appearance, and each 'p' adds a new entry. The
			// order of P therefore matches document order.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 


			// parent objects (Context)
			CT_TextBody_DML context = Get<CT_TextBody_DML>(chartPartManager, true);
			// A paragraph with no rich text body on the stack is dropped, including its runs.
			if (context == null)
				return;

			// CLOSURE: reading element values
			var element = new CT_TextParagraph_DML();

			// set on parent object
			context.P.Add(element);

			// PUSH:
			Push(chartPartManager, element);

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.prstTxWarp'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadPrstTxWarp(XmlPartManagerBase partManager)
		{
			// Only the preset attribute is read here. Adjust values come from a nested avLst,
			// which finds this element on the stack.
			var chartPartManager = partManager as ObjectModelChartExPartManager;


			


			// parent objects (Context)
			CT_TextBodyProperties_DML context = Get<CT_TextBodyProperties_DML>(chartPartManager, true);
			// A text warp outside bodyPr is ignored.
			if (context == null)
				return;

			// CLOSURE: reading element values
			CT_PresetTextShape.Read(chartPartManager, out var prst);

			// Assigning PrstTxWarp replaces any earlier warp on the same body properties.
			var element = new CT_PresetTextShape { Prst = prst };

			// set on parent object
			context.PrstTxWarp = element;

			// PUSH:
			Push(chartPartManager, element);

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.noAutofit'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadNoAutofit(XmlPartManagerBase partManager)
		{
			// noAutofit, normAutofit and spAutoFit all write into Group1, the choice group for
			// autofit. Nothing is pushed, because these elements are treated as leaves here.
			var chartPartManager = partManager as ObjectModelChartExPartManager;


			// parent objects (Context)
			CT_TextBodyProperties_DML context = Get<CT_TextBodyProperties_DML>(chartPartManager, true);
			// Autofit is only meaningful inside body properties, so it is ignored elsewhere.
			if(context == null)
				return;

			// CLOSURE: reading element values
			var element = new CT_TextNoAutofit();

			// set on parent object
			context.Group1.NoAutofit = element;

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.normAutofit'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadNormAutofit(XmlPartManagerBase partManager)
		{
			// fontScale and lnSpcReduction are read as attributes before the object is built, so
			// the element can be assigned fully initialized.
			var chartPartManager = partManager as ObjectModelChartExPartManager;


			// parent objects (Context)
			CT_TextBodyProperties_DML context = Get<CT_TextBodyProperties_DML>(chartPartManager, true);
			// Without body properties on the stack, the normal autofit settings are lost.
			if (context == null)
				return;

			// CLOSURE: reading element values
			CT_TextNormalAutofit.Read(chartPartManager, out var fontScale, out var lnSpcReduction);

			var element = new CT_TextNormalAutofit { FontScale = fontScale, LnSpcReduction = lnSpcReduction };

			// set on parent object
			context.Group1.NormAutofit = element;

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.spAutoFit'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadSpAutoFit(XmlPartManagerBase partManager)
		{
			// spAutoFit carries no attributes, so an empty instance marks the setting.
			var chartPartManager = partManager as ObjectModelChartExPartManager;

			// parent objects (Context)
			CT_TextBodyProperties_DML context = Get<CT_TextBodyProperties_DML>(chartPartManager, true);
			// A shape autofit outside body properties is ignored.
			if (context == null)
				return;

			// CLOSURE: reading element values
			var element = new CT_TextShapeAutofit();

			// set on parent object
			context.Group1.SpAutoFit = element;

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.scene3d'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadScene3d(XmlPartManagerBase partManager)
		{
			// scene3d is shared by text body properties and shape properties, and it is attached
			// to whichever of these is found on the stack.
			var validContexts = new [] { typeof(CT_TextBodyProperties_DML), typeof(CT_ShapeProperties_DML) };

			// The scene is pushed even if no parent accepted it, so camera, lightRig and backdrop
			// still have a CT_Scene3D context.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 

				// CLOSURE: create new element instance
				var element = new CT_Scene3D(); 

				// PUSH: keep track of nested objects for qualified access
				SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, validContexts, false)?.SetProperty(ElementPropertyIds.Scene3d, element);
				// This push must follow the SetProperty call: the lookup searches the stack for a
				// valid parent, and pushing first would leave the new scene on top.
				Push(chartPartManager, element);

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.sp3d'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadSp3d(XmlPartManagerBase partManager)
		{
			// sp3d has the same two possible parents as scene3d. Its attributes are read before it
			// is attached, and bevels find it through the stack.
			var validContexts = new [] { typeof(CT_TextBodyProperties_DML), typeof(CT_ShapeProperties_DML) };

			// If there is no valid parent, the shape is still pushed. Nested bevel elements then
			// land on an orphan CT_Shape3D rather than being rejected.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 

				// CLOSURE: reading element values
				var element = CT_Shape3D.Read(chartPartManager);
		
				// add property
				SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, validContexts, false)?.SetProperty(ElementPropertyIds.Sp3d, element);
				
				// PUSH:
				Push(chartPartManager, element);

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.flatTx'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadFlatTx(XmlPartManagerBase partManager)
		{
			// flatTx belongs to Group2, the 3D choice group. Its attribute z is read first, and
			// the element is a leaf.
			var chartPartManager = partManager as ObjectModelChartExPartManager;

			// parent objects (Context)
			CT_TextBodyProperties_DML context = Get<CT_TextBodyProperties_DML>(chartPartManager, true);
			// A flat text element outside body properties is ignored.
			if (context == null)
				return;

			// CLOSURE: reading element values
			CT_FlatText.Read(chartPartManager, out var z);

			// Setting FlatTx does not touch Group1, so autofit and flat text choices can both be
			// present.
			var element = new CT_FlatText { Z = z };

			// set on parent object
			context.Group2.FlatTx = element;

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.extLst_DML'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadExtLst_DML(XmlPartManagerBase partManager)
		{
			// extLst can appear under many DML types, so one handler serves all of them. A parent
			// type missing from this list is skipped in the lookup, and its extensions are not
			// attached.
			var validContexts = new [] 
			{ 
				typeof(CT_TextBodyProperties_DML),
				typeof(CT_Scene3D),
				typeof(CT_Backdrop),
				typeof(CT_Shape3D),
				typeof(CT_TextListStyle_DML),
				typeof(CT_TextParagraphProperties_DML),
				typeof(CT_Blip_DML),
				typeof(CT_TextCharacterProperties_DML),
				typeof(CT_LineProperties_DML),
				typeof(CT_Hyperlink),
				typeof(CT_ShapeProperties_DML),
				typeof(CT_ColorMapping)
			};

			// The extension list is pushed regardless, so that its ext children have a container
			// even without an accepted parent.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 

				// CLOSURE: create new element instance
				var element = new CT_OfficeArtExtensionList(); 

				// PUSH: keep track of nested objects for qualified access
				SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, validContexts, false)?.SetProperty(ElementPropertyIds.ExtLst, element);
				Push(chartPartManager, element);

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.prstTxWarp.avLst'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadAvLst(XmlPartManagerBase partManager)
		{
			// avLst can belong to a preset text warp or to custom and preset geometry. The guides
			// are added later by LoadGd.
			var validContexts = new [] { typeof(CT_PresetTextShape), typeof(CT_CustomGeometry2D), typeof(CT_PresetGeometry2D) };

			// Pushing the list lets each following gd element find it as its parent.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 

				// CLOSURE: create new element instance
				var element = new CT_GeomGuideList(); 

				// PUSH: keep track of nested objects for qualified access
				SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, validContexts, false)?.SetProperty(ElementPropertyIds.AvLst, element);
				Push(chartPartManager, element);

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.prstTxWarp.avLst.gd'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadGd(XmlPartManagerBase partManager)
		{
			// Each gd adds a guide in document order. Repeated names are kept, not merged.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 
			
				
			// parent objects (Context)
			CT_GeomGuideList context = Get<CT_GeomGuideList>(chartPartManager, true);
			// A guide outside a guide list is dropped.
			if(context == null)
				return;

			// CLOSURE; create child element instance and add it to parent object
			CT_GeomGuide.Read(chartPartManager, out var name, out var fmla);
			var element = new CT_GeomGuide { Name = name, Fmla = fmla };
			// The guide is pushed so that nested handlers can reach it.
			context.Gd.Add( element );

			// PUSH: keep track of nested objects for qualified access
			Push(chartPartManager, element);

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.scene3d.camera'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadCamera(XmlPartManagerBase partManager)
		{
			// The camera's attributes are read eagerly. Its optional rot child attaches through
			// LoadRot.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 


			// parent objects (Context)
			CT_Scene3D context = Get<CT_Scene3D>(chartPartManager, true);
			// A camera outside scene3d is ignored, and so is any rotation nested in it.
			if(context == null)
				return;

			// CLOSURE: reading element values
			var element = CT_Camera.Read(chartPartManager);

			// set on parent object
			context.Camera = element;

			// PUSH:
			Push(chartPartManager, element);

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.scene3d.lightRig'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadLightRig(XmlPartManagerBase partManager)
		{
			// The rig and dir attributes are read before construction, and rot children attach to
			// the pushed light rig.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 

			// parent objects (Context)
			CT_Scene3D context = Get<CT_Scene3D>(chartPartManager, true);
			// A light rig outside scene3d is dropped together with its rotation.
			if (context == null)
				return;

			// CLOSURE: reading element values
			CT_LightRig.Read(chartPartManager, out var rig, out var dir);

			// Assigning LightRig replaces any earlier rig in the same scene.
			var element = new CT_LightRig { Rig = rig, Dir = dir };

			// set on parent object
			context.LightRig = element;

			// PUSH:
			Push(chartPartManager, element);

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.scene3d.backdrop'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadBackdrop(XmlPartManagerBase partManager)
		{
			// The backdrop is created empty here. anchor, norm and up fill it through the stack.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 

				
			// parent objects (Context)
			CT_Scene3D context = Get<CT_Scene3D>(chartPartManager, true);
			// A backdrop outside scene3d is ignored, and its anchor, norm and up are lost with it.
			if(context == null)
				return;

			// CLOSURE; create child element instance and add it to parent object
			var element = new CT_Backdrop();
			// The backdrop is pushed so that anchor, norm, up and extLst can resolve it as their
			// context.
			context.Backdrop = element;

			// PUSH: keep track of nested objects for qualified access
			Push(chartPartManager, element);

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.scene3d.camera.rot'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadRot(XmlPartManagerBase partManager)
		{
			// rot applies to either a camera or a light rig, whichever is the nearest valid
			// context on the stack.
			var validContexts = new [] { typeof(CT_Camera), typeof(CT_LightRig) };

			// lat, lon and rev are read as attributes. The element is not pushed because rot has
			// no children handled here.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 

				// CLOSURE: reading element values
				CT_SphereCoords.Read(chartPartManager, out var lat, out var lon, out var rev);

				// If neither a camera nor a light rig is found, the rotation is silently dropped.
				var element = new CT_SphereCoords { Lat = lat, Lon = lon, Rev = rev };
		
				// add property
				SerializationUtils.GetISupportSetPropertyImpl(chartPartManager, validContexts, false)?.SetProperty(ElementPropertyIds.Rot, element);
				
		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.scene3d.backdrop.anchor'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadAnchor(XmlPartManagerBase partManager)
		{
			// anchor, norm and up all require a CT_Backdrop parent. Each assignment replaces any
			// earlier value of the same kind.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 

			// parent objects (Context)
			CT_Backdrop context = Get<CT_Backdrop>(chartPartManager, true);
			// An anchor point outside a backdrop is ignored.
			if(context == null)
				return;

			// CLOSURE: reading element values
			CT_Point3D.Read(chartPartManager, out var x, out var y, out var z);
			// All three coordinates come from attributes, and the point is a leaf.
			var element = new CT_Point3D { X = x, Y = y, Z = z };

			// set on parent object
			context.Anchor = element;

		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.scene3d.backdrop.norm'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadNorm(XmlPartManagerBase partManager)
		{
			// The normal vector is read whole from the element's attributes.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 

				
			// parent objects (Context)
			CT_Backdrop context = Get<CT_Backdrop>(chartPartManager, true);
			// A normal vector outside a backdrop is ignored.
			if(context == null)
				return;

			// CLOSURE: reading element values
			var element = CT_Vector3D.Read(chartPartManager);
		
			// set on parent object
			context.Norm = element;
		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.scene3d.backdrop.up'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadUp(XmlPartManagerBase partManager)
		{
			// 'up' uses the same vector reader as 'norm'. Only the target property differs.
			var chartPartManager = partManager as ObjectModelChartExPartManager; 

			// parent objects (Context)
			CT_Backdrop context = Get<CT_Backdrop>(chartPartManager, true);
			// An up vector outside a backdrop is ignored.
			if(context == null)
				return;

			// CLOSURE: reading element values
			var element = CT_Vector3D.Read(chartPartManager);
	
			// set on parent object
			context.Up = element;
		}

		/// <summary>
		/// Processes an event for the 'Tx.tx.Rich.bodyPr.sp3d.bevelT'element for a 'http://schemas.microsoft.com/office/drawing/2014/chartex' xml part.
		/// </summary>
		/// <param name="partManager">The chart ex part manager from which to read values.</param>
		public static void LoadBevelT(XmlPartManagerBase partManager)
		{
			// bevelT is read completely from its attributes. Its parent is found only through a
			// CT_Shape3D on the stack, which may be an orphan pushed by LoadSp3d.
			var chartPartManager = partManager as ObjectModelChartExPartManager;


			// parent objects (Context)
			CT_Shape3D context = Get<CT_Shape3D>(chartPartManager, true);
			// A top bevel outside sp3d is ignored.
			if (context == null)
				return;

			// CLOSURE: reading element values
			var element = CT_Bevel.Read(chartPartManager);

			// set on parent object
			context.BevelT = element;

		}

        #endregion   //LoadMethods

    }
#pragma warning restore 1591
}
