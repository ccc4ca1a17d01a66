/*
 * Adds the empty public constructor that the synchronized default Settings instance is created
 * with.
 */
namespace VelviDex.Properties
{
    internal sealed partial class Settings
    {

        public Settings()
        {
        }
    }
}
