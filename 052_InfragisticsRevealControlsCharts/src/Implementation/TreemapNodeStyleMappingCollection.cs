/*
 * Keeps the style mappings in an observable collection and gives it the same public wrapper
 * pattern as the other implementation types. It adds CollectionResetting, which ClearItems raises
 * before the base class removes anything, so subscribers still see the old mappings when the event
 * arrives.
 */
using System;
using System.Windows;
using Infragistics.Reveal;
using System.Runtime.CompilerServices;
using Infragistics.Controls.Charts;
using Infragistics.Reveal.Serialization;
using Infragistics.Reveal.Converters;
using System.Collections.ObjectModel;


namespace Infragistics.Reveal.Controls.Charts.Implementation
{
#pragma warning disable
	[ WidgetModuleImplementation( RevealModuleTypes.RevealWidgetPackageFull | RevealModuleTypes.RevealWidgetPackageNetNative )]
	[WidgetModuleImplementation( RevealModuleTypes.RevealWidgetPackageLite )]
	[JAVAClassIsServerType( typeof(TreemapNodeStyleMappingCollection), Namespaces = new[] { "Infragistics.Reveal.Controls.Charts.Implementation" }, Assemblies = new[] { "Reveal.UI.Controls.Charts.XamTreemap" } )]
	[Widget]

	internal partial class TreemapNodeStyleMappingCollection : ObservableCollection<TreemapNodeStyleMapping>, System.Runtime.CompilerServices.IWidgetInternalObject
	{
		internal Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMappingCollection ExternalObject;

		
		internal virtual Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMappingCollection CreateExternalObject()
		{
			Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMappingCollection newObject = new Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMappingCollection(this);
			newObject.OnImplementation_PropertyChanged( string.Empty );

			return newObject;
		}

		#region IWidgetInternalObject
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



		public event EventHandler<EventArgs> CollectionResetting;
		// Raises CollectionResetting with null event data while the items are still present. It
		// then lets ObservableCollection remove them and send its own Reset notification. Handlers
		// must not expect a non-null EventArgs.
		protected override void ClearItems()
		{
			if ( CollectionResetting != null )
				CollectionResetting(this, null);
			base.ClearItems();
		}
	}
}
