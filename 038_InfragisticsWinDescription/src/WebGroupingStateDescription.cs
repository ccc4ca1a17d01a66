/*
 * Describes a grid's grouping state: the grouping expressions, per-group expansion entries and a
 * default expansion flag. The metadata class builds its dictionary once per process. On the first
 * visit to a context it registers the metadata of the two element types used by the arrays.
 * Register then adds a factory and the dictionary under "WebGroupingState". The metadata marks the
 * type as a plain object, passed by value, with a plain TypeScript interface.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.METrailReporting;





namespace Infragistics.Win.Description
{
    using Infragistics.Portable.Runtime;

    [DontHide]
    [DontObfuscate]
    public class WebGroupingStateDescription : Description
    {
        public virtual string Type
        {
            get
            {
                return "WebGroupingState";
            }
        }

        /// <summary>
        /// The whole array reference is replaced on assignment. Changing one of its elements in
        /// place does not call the setter, so MarkDirty is not called for that.
        /// </summary>
        private WebGroupingExpressionDescription[] _expressions;
        [ClientName("expressions")]
        public WebGroupingExpressionDescription[] Expressions
        {
            get
            {
                return this._expressions;
            }
            set
            {
                this._expressions = value;
                this.MarkDirty("Expressions");
            }
        }

        /// <summary>
        /// Holds expansion entries; the metadata types it as an array of
        /// WebGroupByExpandStateDescription named GroupByExpandState.
        /// </summary>
        private WebGroupByExpandStateDescription[] _expansion;
        [ClientName("expansion")]
        public WebGroupByExpandStateDescription[] Expansion
        {
            get
            {
                return this._expansion;
            }
            set
            {
                this._expansion = value;
                this.MarkDirty("Expansion");
            }
        }

        /// <summary>
        /// A bool, so a new description starts with DefaultExpanded false.
        /// </summary>
        private bool _defaultExpanded;
        [ClientName("defaultExpanded")]
        public bool DefaultExpanded
        {
            get
            {
                return this._defaultExpanded;
            }
            set
            {
                this._defaultExpanded = value;
                this.MarkDirty("DefaultExpanded");
            }
        }


        [DontObfuscate]
        private static bool __marshalByValue = true;

        /// <summary>
        /// The alias equals the "__qualifiedNameTS" value "GroupingState" without its prefix.
        /// </summary>
        [DontObfuscate]
        private static string __marshalByValueAlias = "GroupingState";
    }

    public class WebGroupingStateDescriptionMetadata
    {

        private static Dictionary<string, string> _metadata;

        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new Dictionary<string, string>();
                FillMetadata(_metadata);
            }

            if (context.HasMetadata(_metadata))
            {
                return;
            }

            context.MarkSeen(_metadata);
            // Both array element types are registered after the mark, in the same order as their
            // properties.
            WebGroupingExpressionDescriptionMetadata.Register(context);
            WebGroupByExpandStateDescriptionMetadata.Register(context);

        }

        internal static void FillMetadata(Dictionary<string, string> metadata)
        {


            metadata["__qualifiedNameTS"] = "String:GroupingState";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            // Besides the by-value flag, this type carries "__isPlainObject" and
            // "__isTSPlainInterface", which the cell event types do not.
            metadata["__isPlainObject"] = "Boolean";
            metadata["__marshalByValue"] = "Boolean";
            metadata["__skipSuffix"] = "Boolean";
            metadata["__isTSPlainInterface"] = "Boolean";
            // Array entries take the form "Array:" followed by the C# description class and then
            // the client type name. For example, Expressions maps to
            // WebGroupingExpressionDescription and GroupingExpression.
            metadata["Expressions"] = "Array:WebGroupingExpressionDescription:GroupingExpression";
            metadata["Expansion"] = "Array:WebGroupByExpandStateDescription:GroupByExpandState";
            metadata["DefaultExpanded"] = "Boolean";


        }

        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // The factory yields a description with both arrays null and DefaultExpanded false.
            context.RegisterDescriptionConstructor("WebGroupingState", () => { return new WebGroupingStateDescription(); });
            context.Register("WebGroupingState", _metadata);

        }
    }
}
