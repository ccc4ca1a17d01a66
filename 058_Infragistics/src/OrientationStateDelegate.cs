/*
 * It is told when the orientation changes, with true meaning landscape.
 */
namespace Infragistics
{
    public interface OrientationStateDelegate
    {
        void OrientationChanged(bool isLandscape);
    }
}
