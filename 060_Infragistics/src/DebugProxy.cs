/*
 * Debug write and indentation calls whose bodies are empty, so they have no effect.
 */
namespace Infragistics
{
    static class DebugProxy
    {
        internal static void WriteLine(string text)
        {

        }

        internal static void IncreaseIndentLevel()
        {

        }

        internal static void DecreaseIndentLevel()
        {

        }
    }
}
