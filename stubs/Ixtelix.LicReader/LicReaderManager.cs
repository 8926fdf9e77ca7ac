// Stand-in for the vendor's licence reader: accepts no licence file, so every read ends in the unlicensed demo state.
using System.Collections.Generic;

namespace Ixtelix.LicReader
{
    /// <summary>Execution mode a licence read ends in; 4 is the demo mode.</summary>
    public enum ExecutionMode
    {
        None = 0,
        Invalid = 1,
        ViewOnly = 2,
        Demo = 4
    }

    /// <summary>Licence data: this stand-in only ever holds the demo licence, which names no customer.</summary>
    public class License
    {
        internal License() { }

        public string FullCustomerName => null;

        public bool IsDemoVersion => true;
    }

    /// <summary>A licensed module. The demo licence has none.</summary>
    public class LicensedModule
    {
        internal LicensedModule() { }

        public int Code { get; }
        public string CodeOnly { get; }
        public bool NumberUsed { get; }
        public int UserQuantity { get; }
    }

    public class LicReaderManager
    {
        /// <summary>Nothing until a licence was read.</summary>
        public License License { get; private set; }

        /// <summary>Nothing until a licence was read.</summary>
        public IEnumerable<LicensedModule> ValidModules { get; private set; }

        public ExecutionMode ExecutionMode { get; private set; }

        /// <summary>
        /// Reads the licence for product code <paramref name="code"/>. No licence file is accepted: the
        /// result is always the demo licence with no valid module, in ExecutionMode 4.
        /// </summary>
        public ExecutionMode ReadLicense(string licFile, string code, float clientVersion)
        {
            License = new License();
            ValidModules = new LicensedModule[0];
            ExecutionMode = ExecutionMode.Demo;
            return ExecutionMode;
        }
    }
}
