// Stand-in for the vendor's WPF control library: the image button, here a plain button showing its content.
using System.Windows.Controls;

namespace Ixtelix.Windows.Controls.Core
{
    public class ImageButton : Button
    {
    }
}
