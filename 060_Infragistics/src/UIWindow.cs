/*
 * An empty WPF Window subclass with no members of its own.
 */
using System.Windows;

namespace Infragistics
{
    public class UIWindow : Window
    {
    }
}
