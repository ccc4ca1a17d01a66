/*
 * Specializes the web code-behind emitter for a Web Components target: it supplies the "Igc"
 * prefix, creates any further code-behind emitter as this same type, and adds web import
 * collection after the base class's own imports.
 */
using System.Collections.Generic;


using System.Xaml;
using Infragistics.Reveal;

namespace Infragistics.Reveal.Controls.Description
{
    /// <summary>
    /// Summary description for WebComponentsCodeBehindCodeGeneratingComponentRendererCodeEmitter
    /// </summary>
    internal class WebComponentsCodeBehindCodeGeneratingComponentRendererCodeEmitter : WebCodeBehindCodeGeneratingComponentRendererCodeEmitter
    {
        #region Methods

        /// <summary>
        /// Returns a new emitter of this type built from the given options and result, so nested
        /// code-behind output keeps the Web Components prefix and imports.
        /// </summary>
        protected override CodeGeneratingComponentRendererCodeEmitter GetCodeBehindEmitter( CodeGenerationRendererOptions options, CodeGeneratingRendererResult result )
        {
            return new WebComponentsCodeBehindCodeGeneratingComponentRendererCodeEmitter( options, result );
        }

        #endregion //Methods

        #region Constructor
        public WebComponentsCodeBehindCodeGeneratingComponentRendererCodeEmitter(CodeGenerationRendererOptions options, CodeGeneratingRendererResult result)
            : base(options, result)
        {
        }
        #endregion //Constructor

        #region Properties

        protected override string Prefix
        {
            // The same value is handed to the imports helper below as its prefix argument.
            get { return "Igc"; }
        }

        #endregion //Properties	
        #region CollectImportsOverride
        protected override void CollectImportsOverride( TypeDescriptionContext context, List<string> importedTypes, CodeGeneratingImportManager imports )
        {
            // Base imports are gathered first; the helper then adds web imports from this
            // emitter's Result, PlatformLower, PackageName and Prefix.
            base.CollectImportsOverride( context, importedTypes, imports );

            WebImportsHalper.CollectImportsOverride( this.Result, this.PlatformLower, this.PackageName, this.Prefix, context, importedTypes, imports );
        }



        #endregion //CollectImportsOverride
    }
}
