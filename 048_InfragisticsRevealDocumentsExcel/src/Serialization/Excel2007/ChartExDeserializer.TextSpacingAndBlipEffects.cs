/*
 * Builds the in-memory DrawingML objects for paragraph text properties (bullets, tab list, default
 * run properties, spacing) and for picture (blip) effects while a ChartEx part is read. Each
 * static Load method handles one XML element: it casts the part manager to
 * ObjectModelChartExPartManager, finds the parent object, reads the element's attributes through
 * the target type's static Read, builds the object and attaches it. Parents are found either by
 * one expected type with Get<T>, or, for elements that may sit under several parents, by a list of
 * candidate types passed to SerializationUtils.GetISupportSetPropertyImpl and set through an
 * ElementPropertyIds key. Methods for elements with nested content call Push after building. The
 * types pushed here, such as CT_TextBlipBullet, CT_Blip_DML and CT_EffectContainer, are the ones
 * that other loaders in this file look up as parents.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	/// <summary>
	/// Serialization class which supports the deserialization of ChartEx stored in Excel 2007 format.
	/// </summary>
	internal partial class ChartExDeserializer
	{
		#region Load Methods

		#region buChar_14

		/// <summary>
		/// Handles a character bullet. It reads the Char attribute and stores the bullet on the
		/// enclosing paragraph properties. Nothing is pushed, so this bullet never becomes a parent
		/// for later lookups.
		/// </summary>
		public static void LoadBuChar( XmlPartManagerBase partManager )
		{
			#region Infra

			// The as cast yields null rather than throwing when the manager is of another type,
			// and that value is passed on to Get and Read as is.
			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			// When no CT_TextParagraphProperties_DML parent is found, the method returns before
			// reading anything, so the element's attributes are skipped and nothing is attached.
			CT_TextParagraphProperties_DML parent = Get<CT_TextParagraphProperties_DML>( deserializationOptionsHelper, true );
			if (parent == null)
				return;

			String arg_Char;
			CT_TextCharBullet.Read( deserializationOptionsHelper, out arg_Char );

			CT_TextCharBullet elem_Net_1 = new CT_TextCharBullet
			{
				Char = arg_Char,
			};

			// This is an assignment, not an add, so a second buChar under the same paragraph
			// properties replaces the first. Character and picture bullets are separate properties
			// of Group4.
			parent.Group4.BuChar = elem_Net_1;
		}

		#endregion //buChar_14

		#region buBlip_14

		/// <summary>
		/// Handles a picture bullet. The bullet has no attributes of its own. It is attached to
		/// Group4.BuBlip and then pushed, so LoadBlip, whose candidate parent types include
		/// CT_TextBlipBullet, can attach the picture inside it.
		/// </summary>
		public static void LoadBuBlip( XmlPartManagerBase partManager )
		{
			#region Infra

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			CT_TextParagraphProperties_DML parent = Get<CT_TextParagraphProperties_DML>( deserializationOptionsHelper, true );
			if (parent == null)
				return;

			CT_TextBlipBullet elem_Net_2 = new CT_TextBlipBullet
			{
			};

			parent.Group4.BuBlip = elem_Net_2;

			// Push comes after the assignment, so the bullet is already reachable from its parent
			// by the time its nested elements are loaded.
			Push( deserializationOptionsHelper, elem_Net_2 );
		}

		#endregion //buBlip_14

		#region tabLst_14

		/// <summary>
		/// Handles the tab stop list of a paragraph. The list replaces any TabLst already set on
		/// the same parent.
		/// </summary>
		public static void LoadTabLst( XmlPartManagerBase partManager )
		{
			#region Infra

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			CT_TextParagraphProperties_DML parent = Get<CT_TextParagraphProperties_DML>( deserializationOptionsHelper, true );
			if (parent == null)
				return;

			// The Tab list starts empty rather than null. A tabLst with no children therefore
			// still yields a usable, empty list.
			CT_TextTabStopList elem_Net_3 = new CT_TextTabStopList
			{
				Tab = new List<CT_TextTabStop>(),
			};

			parent.TabLst = elem_Net_3;

			// Pushed so that the list can serve as the parent of the elements nested inside
			// tabLst.
			Push( deserializationOptionsHelper, elem_Net_3 );
		}

		#endregion //tabLst_14

		#region defRPr_14

		/// <summary>
		/// Handles the default run properties of a paragraph. Unlike most loaders here, the whole
		/// object, attributes included, comes from CT_TextCharacterProperties_DML.Read. That Read
		/// is given the element's namespace-qualified name.
		/// </summary>
		public static void LoadDefRPr( XmlPartManagerBase partManager )
		{
			#region Infra

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			CT_TextParagraphProperties_DML parent = Get<CT_TextParagraphProperties_DML>( deserializationOptionsHelper, true );
			if (parent == null)
				return;

			CT_TextCharacterProperties_DML arg_DefRPr = CT_TextCharacterProperties_DML.Read( deserializationOptionsHelper, "http://purl.oclc.org/ooxml/drawingml/main/defRPr" );

			parent.DefRPr = arg_DefRPr;

			// Pushed after it is attached, so nested run-property elements can be added to this
			// same object.
			Push( deserializationOptionsHelper, arg_DefRPr );
		}

		#endregion //defRPr_14

		#region spcPct_14

		/// <summary>
		/// Handles spacing given as a percentage. The parent must be a CT_TextSpacing; otherwise
		/// the element is skipped without reading its value.
		/// </summary>
		public static void LoadSpcPct( XmlPartManagerBase partManager )
		{
			#region Infra

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			CT_TextSpacing parent = Get<CT_TextSpacing>( deserializationOptionsHelper, true );
			if (parent == null)
				return;

			Int32 arg_Val;
			// Val is a plain Int32 out parameter, so the new object always carries a number. It is
			// stored as read, with no scaling in this method.
			CT_TextSpacingPercent.Read( deserializationOptionsHelper, out arg_Val );

			CT_TextSpacingPercent elem_Net_5 = new CT_TextSpacingPercent
			{
				Val = arg_Val,
			};

			// SpcPct and SpcPts are separate properties of the same parent, so setting one here
			// leaves the other untouched.
			parent.SpcPct = elem_Net_5;
		}

		#endregion //spcPct_14

		#region spcPts_14

		/// <summary>
		/// Works the same way as LoadSpcPct, but for spacing given in points, which is stored in
		/// SpcPts.
		/// </summary>
		public static void LoadSpcPts( XmlPartManagerBase partManager )
		{
			#region Infra

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			CT_TextSpacing parent = Get<CT_TextSpacing>( deserializationOptionsHelper, true );
			if (parent == null)
				return;

			Int32 arg_Val;
			CT_TextSpacingPoint.Read( deserializationOptionsHelper, out arg_Val );

			CT_TextSpacingPoint elem_Net_6 = new CT_TextSpacingPoint
			{
				Val = arg_Val,
			};

			parent.SpcPts = elem_Net_6;
		}

		#endregion //spcPts_14

		#region blip_0

		/// <summary>
		/// Handles a picture reference that may belong either to a picture bullet or to a picture
		/// fill. The candidate types below list the parent kinds that are accepted.
		/// </summary>
		public static void LoadBlip( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_TextBlipBullet),
						typeof(CT_BlipFillProperties_DML),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			// The blip is read before its parent is looked up, so its attributes are consumed even
			// when no parent is found.
			CT_Blip_DML elem_Net_7 = CT_Blip_DML.Read( deserializationOptionsHelper );

			// If no parent of a candidate type is found, the blip is simply not attached. It is
			// still pushed below, so its effect children have a CT_Blip_DML to attach to.
			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_Blip, elem_Net_7 );

			Push( deserializationOptionsHelper, elem_Net_7 );
		}

		#endregion //blip_0

		#region alphaBiLevel_0

		/// <summary>
		/// Handles an alpha bi-level effect. Its candidate parents, CT_Blip_DML and
		/// CT_EffectContainer, are the types pushed by LoadBlip and LoadCont. The same loader
		/// therefore serves effects on a picture and effects inside a container.
		/// </summary>
		public static void LoadAlphaBiLevel( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_Blip_DML),
						typeof(CT_EffectContainer),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			Int32 arg_Thresh;
			// Thresh is a non-nullable Int32, so the effect always carries a threshold value once
			// Read returns.
			CT_AlphaBiLevelEffect.Read( deserializationOptionsHelper, out arg_Thresh );

			CT_AlphaBiLevelEffect elem_Net_8 = new CT_AlphaBiLevelEffect
			{
				Thresh = arg_Thresh,
			};

			// The parent lookup happens after the effect is built. If no candidate parent is
			// found, the effect is dropped and nothing else changes.
			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_AlphaBiLevel, elem_Net_8 );
		}

		#endregion //alphaBiLevel_0

		#region alphaCeiling_0

		/// <summary>
		/// Handles the alpha ceiling effect, which has no attributes. An empty object is built and
		/// attached by its property id, and nothing is read from the element.
		/// </summary>
		public static void LoadAlphaCeiling( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_Blip_DML),
						typeof(CT_EffectContainer),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			CT_AlphaCeilingEffect elem_Net_9 = new CT_AlphaCeilingEffect
			{
			};

			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_AlphaCeiling, elem_Net_9 );
		}

		#endregion //alphaCeiling_0

		#region alphaFloor_0

		/// <summary>
		/// Handles the alpha floor effect in the same attribute-less way as LoadAlphaCeiling, under
		/// DML_AlphaFloor.
		/// </summary>
		public static void LoadAlphaFloor( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_Blip_DML),
						typeof(CT_EffectContainer),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			CT_AlphaFloorEffect elem_Net_10 = new CT_AlphaFloorEffect
			{
			};

			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_AlphaFloor, elem_Net_10 );
		}

		#endregion //alphaFloor_0

		#region alphaInv_0

		/// <summary>
		/// Handles the alpha inverse effect. Unlike the attribute-less ceiling and floor effects,
		/// it is pushed after being attached, so it can act as the parent of a nested element.
		/// </summary>
		public static void LoadAlphaInv( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_Blip_DML),
						typeof(CT_EffectContainer),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			CT_AlphaInverseEffect elem_Net_11 = new CT_AlphaInverseEffect
			{
			};

			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_AlphaInv, elem_Net_11 );

			Push( deserializationOptionsHelper, elem_Net_11 );
		}

		#endregion //alphaInv_0

		#region alphaModFix_0

		/// <summary>
		/// Handles a fixed alpha modulation. Amt is Nullable&lt;Int32&gt;, so Read can report it as
		/// absent instead of supplying a number.
		/// </summary>
		public static void LoadAlphaModFix( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_Blip_DML),
						typeof(CT_EffectContainer),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			Nullable<Int32> arg_Amt;
			CT_AlphaModulateFixedEffect.Read( deserializationOptionsHelper, out arg_Amt );

			CT_AlphaModulateFixedEffect elem_Net_12 = new CT_AlphaModulateFixedEffect
			{
				Amt = arg_Amt,
			};

			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_AlphaModFix, elem_Net_12 );
		}

		#endregion //alphaModFix_0

		#region alphaRepl_0

		/// <summary>
		/// Handles alpha replacement. A is a non-nullable Int32 read from the element and copied
		/// into the new effect.
		/// </summary>
		public static void LoadAlphaRepl( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_Blip_DML),
						typeof(CT_EffectContainer),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			Int32 arg_A;
			CT_AlphaReplaceEffect.Read( deserializationOptionsHelper, out arg_A );

			CT_AlphaReplaceEffect elem_Net_13 = new CT_AlphaReplaceEffect
			{
				A = arg_A,
			};

			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_AlphaRepl, elem_Net_13 );
		}

		#endregion //alphaRepl_0

		#region biLevel_0

		/// <summary>
		/// Handles the bi-level effect. It is built the same way as LoadAlphaBiLevel but stored
		/// under DML_BiLevel.
		/// </summary>
		public static void LoadBiLevel( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_Blip_DML),
						typeof(CT_EffectContainer),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			Int32 arg_Thresh;
			CT_BiLevelEffect.Read( deserializationOptionsHelper, out arg_Thresh );

			CT_BiLevelEffect elem_Net_14 = new CT_BiLevelEffect
			{
				Thresh = arg_Thresh,
			};

			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_BiLevel, elem_Net_14 );
		}

		#endregion //biLevel_0

		#region blur_0

		/// <summary>
		/// Handles a blur. Its candidate parents add CT_EffectList to the usual two, so a blur is
		/// accepted inside an effect list as well as on a picture or in a container.
		/// </summary>
		public static void LoadBlur( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_Blip_DML),
						typeof(CT_EffectContainer),
						typeof(CT_EffectList),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			Nullable<Int64> arg_Rad;
			Nullable<Boolean> arg_Grow;
			// Rad is a nullable Int64 and Grow a nullable Boolean. Both are copied into the effect
			// unchanged.
			CT_BlurEffect.Read( deserializationOptionsHelper, out arg_Rad, out arg_Grow );

			CT_BlurEffect elem_Net_15 = new CT_BlurEffect
			{
				Rad = arg_Rad,
					Grow = arg_Grow,
			};

			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_blur, elem_Net_15 );
		}

		#endregion //blur_0

		#region clrChange_0

		/// <summary>
		/// Handles a colour change effect. UseA is read as a nullable Boolean. The effect is pushed
		/// so that its nested elements can attach to it.
		/// </summary>
		public static void LoadClrChange( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_Blip_DML),
						typeof(CT_EffectContainer),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			Nullable<Boolean> arg_UseA;
			CT_ColorChangeEffect.Read( deserializationOptionsHelper, out arg_UseA );

			CT_ColorChangeEffect elem_Net_16 = new CT_ColorChangeEffect
			{
				UseA = arg_UseA,
			};

			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_ClrChange, elem_Net_16 );

			Push( deserializationOptionsHelper, elem_Net_16 );
		}

		#endregion //clrChange_0

		#region clrRepl_0

		/// <summary>
		/// Handles a colour replacement effect. No attributes are read here, and the empty effect
		/// is pushed to receive its nested content.
		/// </summary>
		public static void LoadClrRepl( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_Blip_DML),
						typeof(CT_EffectContainer),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			CT_ColorReplaceEffect elem_Net_17 = new CT_ColorReplaceEffect
			{
			};

			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_ClrRepl, elem_Net_17 );

			Push( deserializationOptionsHelper, elem_Net_17 );
		}

		#endregion //clrRepl_0

		#region duotone_0

		/// <summary>
		/// Handles a duotone effect. Like LoadClrRepl, it reads no attributes and is pushed to act
		/// as parent for nested elements.
		/// </summary>
		public static void LoadDuotone( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_Blip_DML),
						typeof(CT_EffectContainer),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			CT_DuotoneEffect elem_Net_18 = new CT_DuotoneEffect
			{
			};

			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_DuoTone, elem_Net_18 );

			Push( deserializationOptionsHelper, elem_Net_18 );
		}

		#endregion //duotone_0

		#region fillOverlay_0

		/// <summary>
		/// Handles a fill overlay. Like LoadBlur, it also accepts CT_EffectList as a parent. Blend
		/// is read as an ST_BlendMode value, and the effect is pushed for its nested content.
		/// </summary>
		public static void LoadFillOverlay( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_Blip_DML),
						typeof(CT_EffectContainer),
						typeof(CT_EffectList),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			ST_BlendMode arg_Blend;
			CT_FillOverlayEffect.Read( deserializationOptionsHelper, out arg_Blend );

			CT_FillOverlayEffect elem_Net_19 = new CT_FillOverlayEffect
			{
				Blend = arg_Blend,
			};

			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_FillOverlay, elem_Net_19 );

			Push( deserializationOptionsHelper, elem_Net_19 );
		}

		#endregion //fillOverlay_0

		#region grayscl_0

		/// <summary>
		/// Handles the grayscale effect. It is built empty, attached if a parent is found, and not
		/// pushed, so nothing nested can attach to it.
		/// </summary>
		public static void LoadGrayscl( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_Blip_DML),
						typeof(CT_EffectContainer),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			CT_GrayscaleEffect elem_Net_20 = new CT_GrayscaleEffect
			{
			};

			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_Grayscl, elem_Net_20 );
		}

		#endregion //grayscl_0

		#region hsl_0

		/// <summary>
		/// Handles an HSL adjustment. Hue, Sat and Lum are each read as Nullable&lt;Int32&gt; and
		/// copied into the effect as they are.
		/// </summary>
		public static void LoadHsl( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_Blip_DML),
						typeof(CT_EffectContainer),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			Nullable<Int32> arg_Hue;
			Nullable<Int32> arg_Sat;
			Nullable<Int32> arg_Lum;
			CT_HSLEffect.Read( deserializationOptionsHelper, out arg_Hue, out arg_Sat, out arg_Lum );

			CT_HSLEffect elem_Net_21 = new CT_HSLEffect
			{
				Hue = arg_Hue,
					Sat = arg_Sat,
					Lum = arg_Lum,
			};

			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_Hsl, elem_Net_21 );
		}

		#endregion //hsl_0

		#region cont_0

		/// <summary>
		/// Handles an effect container. Its candidate parents include CT_EffectContainer itself, so
		/// containers can nest inside each other. It is pushed so that the effect loaders here that
		/// list CT_EffectContainer, and LoadEffect, can attach to it.
		/// </summary>
		public static void LoadCont( XmlPartManagerBase partManager )
		{
			#region Infra

			Type[] currentCollectionTypes_Net = new Type[]
			{
				typeof(CT_AlphaModulateEffect),
						typeof(CT_EffectContainer),
						typeof(CT_BlendEffect),
				};

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			// The container is built entirely by CT_EffectContainer.Read from the incoming part
			// manager, before any parent is looked up.
			CT_EffectContainer arg_Cont = CT_EffectContainer.Read( partManager );

			ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl( deserializationOptionsHelper, currentCollectionTypes_Net, false );
			if ( parent != null)
				parent.SetProperty( ElementPropertyIds.DML_CT_EffectContainer, arg_Cont );

			Push( deserializationOptionsHelper, arg_Cont );
		}

		#endregion //cont_0

		#region effect_0

		/// <summary>
		/// Handles a reference to an effect. The parent must be a CT_EffectContainer, such as one
		/// pushed by LoadCont; otherwise the element is skipped.
		/// </summary>
		public static void LoadEffect( XmlPartManagerBase partManager )
		{
			#region Infra

			ObjectModelChartExPartManager deserializationOptionsHelper = partManager as ObjectModelChartExPartManager;

			#endregion Infra

			CT_EffectContainer parent = Get<CT_EffectContainer>( deserializationOptionsHelper, true );
			if (parent == null)
				return;

			String arg_Ref;
			CT_EffectReference.Read( deserializationOptionsHelper, out arg_Ref );

			CT_EffectReference elem_Net_22 = new CT_EffectReference
			{
				Ref = arg_Ref,
			};

			// This is an assignment to Group.Effect, so a second effect reference in the same
			// container replaces the first.
			parent.Group.Effect = elem_Net_22;
		}

		#endregion //effect_0

		#endregion Load Methods
	}
}
