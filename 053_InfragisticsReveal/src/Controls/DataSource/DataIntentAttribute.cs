/*
 * Declares an attribute that attaches an intent string to a field or property; a member may carry
 * several intents.
 */
using System;

namespace Infragistics.Reveal.Controls.DataSource
{
    [AttributeUsage(AttributeTargets.Field | AttributeTargets.Property, AllowMultiple = true)]
    public class DataIntentAttribute : Attribute, IDataIntentAttribute
    {
        public DataIntentAttribute(string intent)
        {
            this.Intent = intent;
        }

        public string Intent { get; private set; }
    }
}
