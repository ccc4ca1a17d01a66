/*
 * Writes module registrations as a comma-separated list of typeof(Igb…) expressions; each
 * EmitModule call runs the base emission, then appends one entry to the shared Writer, with
 * _emittedCount counting entries so separators go only between them.
 */
using System;


namespace Infragistics.Reveal.Controls.Description
{
	class BlazorCodeGeneratingComponentRendererModuleEmitter : DotNetCodeGeneratingComponentRendererModuleEmitter
    {
        TypeDescriptionContext _context;
        int _emittedCount;

        public BlazorCodeGeneratingComponentRendererModuleEmitter(CodeGenerationTargetPlatforms platform, CodeGenerationRendererOptions options, CodeGeneratingRendererResult result)
            : base(platform, options, result)
        {

        }
        
        protected override void StartModules()
        {
            base.StartModules();
        }

        protected override void EmitModule(TypeDescriptionContext context, string modString, bool isWebSpecificModule)
        {
            base.EmitModule(context, modString, isWebSpecificModule);
            // The separator goes before every entry except the first, so the list never begins or
            // ends with a comma.
            if (_emittedCount > 0)
            {
                Writer.WriteLine(", ");
            }

            string moduleName = "";
            // For "a/Grid" the second segment gives "Grid" and so typeof(IgbGrid); with no slash
            // the whole string is used, and extra segments past the second are ignored.
            string[] parts = modString.Split(new char[] { '/' });
            if (parts.Length == 1)
            {
                moduleName = parts[0];
            }
            else
            {
                moduleName = parts[1];
            }

            // This one name maps to IgbInputModule instead of a name built by prefixing.
            if (moduleName == "withDescriptions")
            {
                Writer.Write("typeof(IgbInputModule)");
            }
            else
            {
                Writer.Write("typeof(");
                Writer.Write("Igb" + moduleName);
                Writer.Write(")");
            }
            _emittedCount++;            
        }

        protected override void EndModules()
        {
            base.EndModules();
        }
    }
}
