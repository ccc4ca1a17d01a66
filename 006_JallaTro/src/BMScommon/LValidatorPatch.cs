namespace BMScommon
{
    /// <summary>
    /// The method that HarmonyInjector hooks onto the add-on's StoringExcelData. It changes
    /// nothing: the add-on's own method runs as written, with its own checks in force.
    /// </summary>
    public static class LValidatorPatch
    {
        public static void PostFixPatch()
        {
        }
    }
}
