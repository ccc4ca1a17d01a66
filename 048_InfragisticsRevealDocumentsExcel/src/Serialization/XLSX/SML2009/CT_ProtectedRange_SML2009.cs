/*
 * Represents a protected cell range: a range reference plus password, algorithm name, hash value,
 * salt value, spin count, name and security descriptor, all kept as attribute text except the spin
 * count. Read copies the string attributes verbatim, parses spinCount as an unsigned integer, and
 * returns each value through an out parameter that stays null when its attribute is missing. Write
 * starts an element and writes each non-null value in a fixed order. It formats the spin count
 * with the invariant culture, so Read's invariant parse reads it back. The range reference is
 * carried only as a property.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    /// <summary>
    ///<para>XML Path = '{SML-2006-3412EXT}ext/{SML-2006-2881MAIN}protectedRanges/{SML-2006-2881MAIN}protectedRange'</para>
    /// </summary>
    internal class CT_ProtectedRange_SML2009
    {

        /// <summary>
        /// Neither Read nor Write reads or writes the range; only the seven attribute-backed values
        /// pass through them.
        /// </summary>
        private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006.CT_Sqref sqrefField;

        /// <summary>
        /// The string fields hold attribute text exactly as read; nothing in this class decodes or
        /// checks it.
        /// </summary>
        private string passwordField;

        private string algorithmNameField;

        private string hashValueField;

        private string saltValueField;

        /// <summary>
        /// Nullable so that a missing spinCount is null rather than 0.
        /// </summary>
        private System.Nullable<uint> spinCountField;

        private string nameField;

        private string securityDescriptorField;

        public CT_ProtectedRange_SML2009()
        {
        }

        public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006.CT_Sqref Sqref
        {
            get
            {
                return this.sqrefField;
            }
            set
            {
                this.sqrefField = value;
            }
        }

        public string Password
        {
            get
            {
                return this.passwordField;
            }
            set
            {
                this.passwordField = value;
            }
        }

        public string AlgorithmName
        {
            get
            {
                return this.algorithmNameField;
            }
            set
            {
                this.algorithmNameField = value;
            }
        }

        public string HashValue
        {
            get
            {
                return this.hashValueField;
            }
            set
            {
                this.hashValueField = value;
            }
        }

        public string SaltValue
        {
            get
            {
                return this.saltValueField;
            }
            set
            {
                this.saltValueField = value;
            }
        }

        public System.Nullable<uint> SpinCount
        {
            get
            {
                return this.spinCountField;
            }
            set
            {
                this.spinCountField = value;
            }
        }

        public string Name
        {
            get
            {
                return this.nameField;
            }
            set
            {
                this.nameField = value;
            }
        }

        public string SecurityDescriptor
        {
            get
            {
                return this.securityDescriptorField;
            }
            set
            {
                this.securityDescriptorField = value;
            }
        }

		#region Serializtion-specific Code

		/// <summary>
		/// The out order differs from Write's parameter order: Write takes algorithmName first and
		/// name last. Check argument lists when forwarding values between the two.
		/// </summary>
		internal static void Read(Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out string password, out string algorithmName, out string hashValue, out string saltValue, out System.Nullable<uint> spinCount, out string name, out string securityDescriptor)
		{
			// All outputs start as null so absent attributes read as absent. A repeated attribute
			// overwrites the earlier one, so the last value is kept.
			password = null;
			algorithmName = null;
			hashValue = null;
			saltValue = null;
			spinCount = default(System.Nullable<uint>);
			name = null;
			securityDescriptor = null;
			foreach (Documents.OfficeOpenXml.Core.AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Documents.OfficeOpenXml.Core.QualifiedNameInfo name_ = attributeValue.AttributeName;
				switch (name_.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case "password":  
						password = attributeValue.Value;
						break;
					case "algorithmName":  
						algorithmName = attributeValue.Value;
						break;
					case "hashValue":  
						hashValue = attributeValue.Value;
						break;
					case "saltValue":  
						saltValue = attributeValue.Value;
						break;
					case "spinCount":  
						// Parsing with the invariant culture turns "100000" into 100000. Text that
						// is not a whole number throws FormatException, and a value outside the
						// uint range throws OverflowException; Read does not catch either.
						spinCount = System.UInt32.Parse(attributeValue.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case "name":  
						name = attributeValue.Value;
						break;
					case "securityDescriptor":  
						securityDescriptor = attributeValue.Value;
						break;
				}
			}
		}

		/// <summary>
		/// No parameter has a default, so every caller passes all seven values and uses null for
		/// any attribute it wants omitted.
		/// </summary>
		internal static void Write(Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, string algorithmName, string hashValue, string password, string saltValue, string securityDescriptor, System.Nullable<uint> spinCount, string name)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, null);
			string stringValue = null;
			string xmlName = null;
			// Attributes come out in the order algorithmName, hashValue, password, saltValue,
			// securityDescriptor, spinCount, name. An empty string is not null and is still
			// written as an empty attribute.
			if (algorithmName != null)
			{
				xmlName = "algorithmName";
				stringValue = algorithmName;
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
			if (hashValue != null)
			{
				xmlName = "hashValue";
				stringValue = hashValue;
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
			if (password != null)
			{
				xmlName = "password";
				stringValue = password;
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
			if (saltValue != null)
			{
				xmlName = "saltValue";
				stringValue = saltValue;
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
			if (securityDescriptor != null)
			{
				xmlName = "securityDescriptor";
				stringValue = securityDescriptor;
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
			if (spinCount.HasValue == true)
			{
				xmlName = "spinCount";
				// Invariant formatting matches Read's invariant parse, e.g. 100000 is written as
				// "100000".
				stringValue = spinCount.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
			if (name != null)
			{
				xmlName = "name";
				stringValue = name;
				partManager.XmlWriteManager.WriteAttribute(xmlName, stringValue);
			}
		}

		#endregion  //Serializtion-specific Code
	}

}
