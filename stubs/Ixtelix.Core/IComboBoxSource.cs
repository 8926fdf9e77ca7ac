// Stand-in for the vendor's core library: what an entity offers a combo box (text shown, value selected).
namespace Ixtelix.Core
{
    public interface IComboBoxSource
    {
        string CboDisplayMember { get; }
        object CboValueMember { get; }
    }
}
