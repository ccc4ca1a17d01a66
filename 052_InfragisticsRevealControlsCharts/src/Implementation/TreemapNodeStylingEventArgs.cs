/*
 * Carries the data for styling a single treemap node: its value, sum, label and data item, the
 * same details for its parent, whether it is a parent, a TreemapNodeStyle and the highlighting
 * state. Nearly every property has an internal setter, so code in this assembly fills them and
 * handlers read them. HighlightingHandled alone has a public setter, so it is the one value a
 * handler can write back. The public counterpart comes from IWidgetInternalObject.ExternalObject,
 * which uses the ExternalObject field when it is set and CreateExternalObject otherwise.
 */
using System;
using System.Windows;
using Infragistics.Reveal;
using System.Runtime.CompilerServices;
using Infragistics.Controls.Charts;
using Infragistics.Reveal.Serialization;
using Infragistics.Reveal.Converters;

namespace Infragistics.Reveal.Controls.Charts.Implementation
{
#pragma warning disable
	[WidgetModuleImplementation( RevealModuleTypes.RevealWidgetPackageFull | RevealModuleTypes.RevealWidgetPackageNetNative )]
	[WidgetModuleImplementation( RevealModuleTypes.RevealWidgetPackageLite )]
	[JAVADontHide]
	[JAVAClassIsServerType( typeof(TreemapNodeStylingEventArgs), Namespaces = new[] { "Infragistics.Reveal.Controls.Charts.Implementation" }, Assemblies = new[] { "Reveal.UI.Controls.Charts.XamTreemap" } )]
	[Widget]

	internal partial class TreemapNodeStylingEventArgs : EventArgs, System.Runtime.CompilerServices.IWidgetInternalObject
	{
		internal Infragistics.Reveal.Controls.Charts.TreemapNodeStylingEventArgs ExternalObject;

		
		// Builds the public wrapper around this object and calls OnImplementation_PropertyChanged
		// once with an empty name before returning it. Because the method is virtual, a subclass
		// may supply another wrapper.
		internal virtual Infragistics.Reveal.Controls.Charts.TreemapNodeStylingEventArgs CreateExternalObject()
		{
			Infragistics.Reveal.Controls.Charts.TreemapNodeStylingEventArgs newObject = new Infragistics.Reveal.Controls.Charts.TreemapNodeStylingEventArgs(this);
			newObject.OnImplementation_PropertyChanged( string.Empty );

			return newObject;
		}

		#region IWidgetInternalObject
		// When ExternalObject is null, this returns a new object from CreateExternalObject without
		// storing it in the field.
		object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject
		{
			get
			{
				return	ExternalObject != null ? 
						ExternalObject : 
						CreateExternalObject();
			}

			
		}
		#endregion //IWidgetInternalObject



		#region Public Properties

		#region Value
				[JAVADontHide]
		
		public 
		Double
		
		
		Value { get; internal set; }
		#endregion //Value
	
		#region Sum
					
		public 
		Double
		
		
		Sum { get; internal set; }
		#endregion //Sum
		
		#region CustomValue
				[JAVADontHide]
		
		public 
		Object
		
		CustomValue { get; internal set; }
		#endregion //CustomValue
	
		#region Item
		[JAVADontHide]
			
		public 
		Object
		
		Item { get; internal set; }
		#endregion //Item
	
		#region ParentItem
		[JAVADontHide]
			
		public 
		Object
		
		ParentItem { get; internal set; }
		#endregion //ParentItem
	
		#region Label
		[JAVADontHide]
			
		public 
		String
		
		Label { get; internal set; }
		#endregion //Label
	
		#region ParentValue
				[JAVADontHide]
		
		public 
		Double
		
		
		ParentValue { get; internal set; }
		#endregion //ParentValue
	
		#region ParentLabel
			[JAVADontHide]
		
		public 
		String
		
		ParentLabel { get; internal set; }
		#endregion //ParentLabel
	
		#region ParentSum
					
		public 
		Double
		
		
		ParentSum { get; internal set; }
		#endregion //ParentSum
	
		#region IsParent
					
		public 
		Boolean
		
		
		IsParent { get; internal set; }
		#endregion //IsParent
	
		#region Style
					
		// Only code in this assembly can assign this reference. A handler receives whichever
		// TreemapNodeStyle instance was placed here.
		public 
		TreemapNodeStyle
		
		
		Style { get; internal set; }
		#endregion //Style
		
		#region HighlightingInfo
		[JAVADontHide]
			
		public 
		Infragistics.Reveal.HighlightingInfo
		
		HighlightingInfo { get; internal set; }
		#endregion //HighlightingInfo
	
		#region HighlightingHandled
					
		// This is the only property in these args whose setter is public, so a handler can assign
		// it; every other value is set inside this assembly.
		public 
		Boolean
		
		HighlightingHandled { get; set; }
		#endregion //HighlightingHandled

		#region IsHighlightInProgress

		[JAVADontHide]
		public
		Boolean

		IsHighlightInProgress { get; internal set; }
		#endregion //IsHighlightInProgress	

		#region TotalHighlightProgress
		// Filled in by assembly code next to IsHighlightInProgress; this class places no range on
		// the value.
		[JAVADontHide]

		public
		Double

		TotalHighlightProgress { get; internal set; }
		#endregion //TotalHighlightProgress	
	
		#endregion
	}
}
