/*
 * Names the visual themes for the base controls, with Default as the zero value.
 */
namespace Infragistics
{
    public enum RVBaseControlTheme
    {
        Default,
        DenaliLight,
        MaterialLight,
        SlingshotLight,
        SlingshotDark,
        RevealLight,
        RevealDark
    }
}
