/*
 * Extends the web code-behind emitter for React output: it always reports itself as code-behind,
 * uses the "Igc" prefix when gathering imports, and can check type metadata for plain objects.
 * Import collection runs the base step first and then the shared web helper.
 */
using System.Collections.Generic;

namespace Infragistics.Reveal.Controls.Description
{ 
    internal class ReactCodeBehindCodeGeneratingComponentRendererCodeEmitter : WebCodeBehindCodeGeneratingComponentRendererCodeEmitter
    {
        public override bool IsCodeBehind
        {
            get
            {
                return true;
            }
        }
        /// <summary>
        /// Returns a new instance of this same class with the same options and result, so
        /// code-behind emission keeps the React behaviour.
        /// </summary>
        protected override CodeGeneratingComponentRendererCodeEmitter GetCodeBehindEmitter(CodeGenerationRendererOptions options, CodeGeneratingRendererResult result)
        {
            return new ReactCodeBehindCodeGeneratingComponentRendererCodeEmitter(options, result);
        }


        public ReactCodeBehindCodeGeneratingComponentRendererCodeEmitter(CodeGenerationRendererOptions options, CodeGeneratingRendererResult result)
            : base(options, result)
        {

        }

        protected override string Prefix
        {
            get
            {
                return "Igc";
            }
        }

        protected override void CollectImportsOverride(TypeDescriptionContext context, List<string> importedTypes, CodeGeneratingImportManager imports)
        {
            base.CollectImportsOverride(context, importedTypes, imports);

            // Passes the shared result, platform, package name and "Igc" prefix to the helper,
            // which adds to the same importedTypes list and import manager.
            WebImportsHalper.CollectImportsOverride(Result, PlatformLower, PackageName, Prefix, context, importedTypes, imports);
        
        }

        public virtual bool IsPlainType(string originalType, TypeDescriptionContext context)
        {
            var isPlainType = false;
            // A type counts as plain only if it has "__isPlainObject" metadata and no
            // "__marshalByValue" metadata; a type with both returns false.
            if (context.GetMetadata(originalType, "__isPlainObject") != null && context.GetMetadata(originalType, "__marshalByValue") == null)
            {
                isPlainType = true;
            }
            return isPlainType;
        }
    }
}
