#region Using directives.....
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using System.Linq;
#endregion
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
	/// <summary>
	/// There are the elements named as ignorable / not understood.
	/// </summary>
	internal class IgnoreChildrenMarker
	{
		/// <summary>
		/// A single shared instance serves as a sentinel; the constructor is private, so it can be
		/// compared by reference.
		/// </summary>
		public static readonly IgnoreChildrenMarker Instance = new IgnoreChildrenMarker();

		#region Constructor and Finalizer
		private IgnoreChildrenMarker()
		{
		}
		#endregion //Constructor and Finalizer
	}

	/// <summary>
	/// Provides support for choosing which content to display.
	/// </summary>
	/// <remarks>
	/// <para class="body">Alternate Content (AlternateContent) provide a structure for placing arbitrary elements from other
	/// namespaces such that conforming consumers can select the appropriate element from different options.</para>
	/// </remarks>
	internal class AlternateContentChoice
	{
		public System.Collections.Generic.IEnumerable<XmlNamespaceDefinitionBase> RequiredNamespaces { get; private set; }
		public System.Action ChoiceContent { get; private set; }

		/// <summary>
		/// Convenience overload that wraps a single namespace into a one-element array.
		/// </summary>
		public AlternateContentChoice(XmlNamespaceDefinitionBase requiredNamespace, Action choiceContent)
			: this(new XmlNamespaceDefinitionBase[] { requiredNamespace }, choiceContent)
		{

		}
		/// <summary>
		/// The sequence is stored as given and is not copied, so changes to the source collection
		/// later are seen here.
		/// </summary>
		public AlternateContentChoice(IEnumerable<XmlNamespaceDefinitionBase> requiredNamespaces, Action choiceContent)
		{
			this.ChoiceContent = choiceContent;
			this.RequiredNamespaces = requiredNamespaces;
		}
	}
}
