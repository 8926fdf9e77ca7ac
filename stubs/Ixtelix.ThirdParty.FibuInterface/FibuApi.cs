// Stand-in for the financial-accounting interface's query library (Ixtelix.ThirdParty.FibuInterface): the kinds
// of accounting it knows, numbered like the fibu type the application stores (def_ver fibu_typ).
namespace Ixtelix.ThirdParty.FibuInterface
{
    /// <summary>The accountings a query can be made for.</summary>
    public enum FibuEnum
    {
        MirusFibuc = 2
    }

    namespace ThirdParty.Fibu
    {
        public static class FibuApi
        {
            public enum FibuType
            {
                DATEV = 7
            }
        }
    }
}
