/*
 * Exposes the Python and R interpreter paths without storing them; each accessor reads or writes
 * through SdkUtility.
 */
namespace Reveal.Sdk
{
    public class ScriptingConfiguration
    {
        internal ScriptingConfiguration()
        {
        }

        public string PythonInterpreterPath
        {
            get { return SdkUtility.GetPythonInterpreterPath(); }
            set { SdkUtility.SetPythonInterpreterPath(value); }
        }

        public string RInterpreterPath
        {
            get { return SdkUtility.GetRInterpreterPath(); }
            set { SdkUtility.SetRInterpreterPath(value); }
        }
    }
}
