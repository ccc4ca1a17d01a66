/*
 * Carries the details of a pointer event over one treemap node: its value, sum, label and data
 * item, the parent's counterparts, the pointer position, which button was used and whether the
 * pointer is over a header. Every property has an internal setter, so code in this assembly fills
 * them in and handlers can only read them. The public counterpart is reached through
 * IWidgetInternalObject.ExternalObject, which uses the ExternalObject field when it is set and
 * otherwise builds one with CreateExternalObject.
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
    [ WidgetModuleImplementation( RevealModuleTypes.RevealWidgetPackageFull | RevealModuleTypes.RevealWidgetPackageNetNative )]
	[WidgetModuleImplementation( RevealModuleTypes.RevealWidgetPackageLite )]
    [JAVADontHide]
    [JAVAClassIsServerType( typeof(TreemapNodePointerEventArgs), Namespaces = new[] { "Infragistics.Reveal.Controls.Charts.Implementation" }, Assemblies = new[] { "Reveal.UI.Controls.Charts.XamTreemap" } )]
	[Widget]

	internal partial class TreemapNodePointerEventArgs : EventArgs, System.Runtime.CompilerServices.IWidgetInternalObject
	{
		// Holds the public wrapper once one has been assigned; the interface getter below reads it
		// but never assigns it.
		internal Infragistics.Reveal.Controls.Charts.TreemapNodePointerEventArgs ExternalObject;

		
		// Wraps this object in its public counterpart by passing itself to the constructor, then
		// calls OnImplementation_PropertyChanged once with an empty name before returning it.
		// Being virtual, a subclass can hand out a different wrapper type.
		internal virtual Infragistics.Reveal.Controls.Charts.TreemapNodePointerEventArgs CreateExternalObject()
		{
			Infragistics.Reveal.Controls.Charts.TreemapNodePointerEventArgs newObject = new Infragistics.Reveal.Controls.Charts.TreemapNodePointerEventArgs(this);
			newObject.OnImplementation_PropertyChanged( string.Empty );

			return newObject;
		}

		#region IWidgetInternalObject
		// Returns the ExternalObject field when it is not null; otherwise it returns the result of
		// CreateExternalObject, and this getter does not store that result in the field.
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
	
		#region Position
					
		public 
		Point
		
		
		Position { get; internal set; }
		#endregion //Position
	
		#region IsRightButton
		[JAVADontHide]
	
		public 
		Boolean
		
		IsRightButton { get; internal set; }
		#endregion //IsRightButton
	
		#region IsHandled
					
		// The setter is internal, so a handler cannot mark the event handled through this
		// property.
		public 
		Boolean
		
		
		IsHandled { get; internal set; }
		#endregion //IsHandled
	
		#region IsOverHeader
					
		public 
		Boolean
		
		
		IsOverHeader { get; internal set; }
		#endregion //IsOverHeader
	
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
	
		#endregion
	}
}
