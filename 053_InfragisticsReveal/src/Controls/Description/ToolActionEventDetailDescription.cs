/*
 * Carries the details of one tool action event: which action it is, its type, whether it was
 * modified, and a value. The value sits in one of several typed slots: bool, double, DateTime or
 * an untyped reference string. Each setter stores its value and passes the property name to
 * MarkDirty.
 */
using System;
using Infragistics.Reveal.Framework.Common.Description;

namespace Infragistics.Reveal.Controls.Description
{
    /// <summary>
    /// Derives directly from Description rather than from ToolActionDescription, so it does not
    /// inherit from the ToolAction description types.
    /// </summary>
    [global::System.Runtime.CompilerServices.DontHide]
    [global::System.Runtime.CompilerServices.DontObfuscate]
    public class ToolActionEventDetailDescription : Description
    {

        public ToolActionEventDetailDescription()
        {
        }

        /// <summary>
        /// Declared virtual rather than override, so a subclass can replace the type name; the
        /// metadata registers it as "ToolActionEventDetail".
        /// </summary>
        public virtual string Type
        {
            get { return "ToolActionEventDetail"; }
        }

        private string _actionId = null;

        [global::System.Runtime.CompilerServices.ClientName("actionId")]
        public string ActionId
        {
            get { return _actionId; }
            set
            {
                _actionId = value;
                this.MarkDirty("ActionId");
            }
        }

        private string _actionType = null;

        [global::System.Runtime.CompilerServices.ClientName("actionType")]
        public string ActionType
        {
            get { return _actionType; }
            set
            {
                _actionType = value;
                this.MarkDirty("ActionType");
            }
        }

        /// <summary>
        /// IsModified starts false and is reported like any other property; the class does not set
        /// it itself when other values change.
        /// </summary>
        private bool _isModified = false;

        [global::System.Runtime.CompilerServices.ClientName("isModified")]
        public bool IsModified
        {
            get { return _isModified; }
            set
            {
                _isModified = value;
                this.MarkDirty("IsModified");
            }
        }

        /// <summary>
        /// The value fields start at their defaults: false, 0 and default(DateTime). Nothing in
        /// this class records which of the value slots is in use.
        /// </summary>
        private bool _boolValue;

        [global::System.Runtime.CompilerServices.ClientName("boolValue")]
        public bool BoolValue
        {
            get { return _boolValue; }
            set
            {
                _boolValue = value;
                this.MarkDirty("BoolValue");
            }
        }

        private double _numberValue = 0;

        [global::System.Runtime.CompilerServices.ClientName("numberValue")]
        public double NumberValue
        {
            get { return _numberValue; }
            set
            {
                _numberValue = value;
                this.MarkDirty("NumberValue");
            }
        }

        private DateTime _dateTimeValue;

        [global::System.Runtime.CompilerServices.ClientName("dateTimeValue")]
        public DateTime DateTimeValue
        {
            get { return _dateTimeValue; }
            set
            {
                _dateTimeValue = value;
                this.MarkDirty("DateTimeValue");
            }
        }

        /// <summary>
        /// Held as a string, and the metadata describes it as a DataRef.
        /// </summary>
        private string _untypedValueRef;

        [global::System.Runtime.CompilerServices.ClientName("untypedValueRef")]
        public string UntypedValueRef
        {
            get { return _untypedValueRef; }
            set
            {
                _untypedValueRef = value;
                this.MarkDirty("UntypedValueRef");
            }
        }
    }
}
