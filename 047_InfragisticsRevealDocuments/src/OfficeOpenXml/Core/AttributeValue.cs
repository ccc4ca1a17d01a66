#region Using directives.....
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
#endregion
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
	/// <summary>
	/// Represents the value of an attribute within an XML document.
	/// </summary>
	internal struct AttributeValue
	{
		#region Constructors

		#region AttributeValue(string prefix, string namespaceURI, string localName, string value)

		/// <summary>
		/// Initializes a new instance of the <see cref="AttributeValue"/> structure.
		/// </summary>
		/// <param name="prefix">The attribute's namespace prefix alias used within the XML document.</param>
		/// <param name="namespaceURI">The namespace URI of the attribute</param>
		/// <param name="localName">The local name of the attribute</param>
		/// <param name="value">The attribute value.</param>
		public AttributeValue(string prefix, string namespaceURI, string localName, string value)
		{
			this.AttributeName = new QualifiedNameInfo(prefix, namespaceURI, localName);
			this.Value = value;
		}

		#endregion //AttributeValue(string prefix, string namespaceURI, string localName, string value)	

		#region AttributeValue(QualifiedNameInfo attributeName, string value)

		/// <summary>
		/// Initializes a new instance of the <see cref="AttributeValue"/> structure.
		/// </summary>
		/// <param name="attributeName">Contains information about the attribute's namespace information.</param>
		/// <param name="value">The attribute value.</param>
		public AttributeValue(QualifiedNameInfo attributeName, string value)
		{
			this.AttributeName = attributeName;
			this.Value = value;
		}

		#endregion //AttributeValue(QualifiedNameInfo attributeName, string value)	

		#endregion //Constructors

		#region Base class overrides

		#region ToString
		/// <summary>
		/// Returns a string that represents the current object. Overridden to return the name and value for the attribute.
		/// </summary>
		/// <returns>A string that represents the current object.</returns>
		public override string ToString()
		{
			// The value is written without escaping, so quotes inside it are not escaped; use the
			// result for display only.
			return this.AttributeName.ToString() + "=\"" + this.Value + "\"";
		}
		#endregion //ToString

		#endregion //Base class overrides

		#region Public Properties

		/// <summary>
		/// Indicates whether this value is unset.
		/// </summary>
		public bool IsEmpty
		{
			// A default-constructed value has an empty name, so it counts as unset.
			get { return this.AttributeName.IsEmpty; }
		}

		/// <summary>
		/// Indicates whether this attribute value is setting a namespace declaration. Returns true for xmlns:* and xmlns attributes.
		/// </summary>
		public bool IsNamespaceDeclaration
		{
			get
			{
				// Matches both the default "xmlns" declaration and prefixed "xmlns:p"
				// declarations, and only when the reserved xmlns namespace URI is set.
				return this.AttributeName.NamespaceURI == "http://www.w3.org/2000/xmlns/" &&
					(this.AttributeName.LocalName == "xmlns" ||
						this.AttributeName.Prefix == "xmlns");
			}
		}
		#endregion //Public Properties

		#region Public Fields

		/// <summary>
		/// Contains the namespace and namespace alias information for the attribute.
		/// </summary>
		public readonly QualifiedNameInfo AttributeName;

		/// <summary>
		/// Contains the attribute value.
		/// </summary>
		public readonly string Value;

		#endregion //Public Fields
	}
}
