// Stand-in for the vendor's licence check manager: no module can be activated, proof entries go to the trace.
using System.Collections.Generic;
using System.Diagnostics;
using System.Threading;
using Ixtelix.LicReader;

namespace Ixtelix.LicenseCheckManager
{
    public enum EntryType
    {
        SignIn = 0,
        Failed = 1
    }

    public class LicCheckManager
    {
        private readonly List<Timer> _timers = new List<Timer>();
        private string _providerName;
        private string _connectionString;

        /// <summary>Nothing: the demo licence activates no module on any device.</summary>
        public LicensedModule ActivatedModule => null;

        public IList<LicensedModule> ActivatedModules { get; } = new LicensedModule[0];

        public void SetConnection(string providerName, string connectionString)
        {
            _providerName = providerName;
            _connectionString = connectionString;
        }

        /// <summary>
        /// The licence check stays in force: the stand-in has no activation, so the manager never becomes
        /// ready and this is always False.
        /// </summary>
        public bool InitManager(List<LicensedModule> activableModules, LicReaderManager reader)
        {
            return false;
        }

        /// <summary>Writes the proof entry once a second has passed, off the caller's thread.</summary>
        public void StartTimerToCreateLCProofEntry(EntryType type, bool isSignIn, string dbUser, string dbName, string dbServer,
                                                   string appLogin, int moduleCode, string errorMessage)
        {
            lock (_timers)
                _timers.Add(new Timer(_ => CreateLCProofEntry(type, isSignIn, dbUser, dbName, dbServer, appLogin, moduleCode, errorMessage),
                                      null, 1000, Timeout.Infinite));
        }

        /// <summary>Records a sign-in (isSignIn) or sign-off entry, with the database it belongs to, in the trace.</summary>
        public void CreateLCProofEntry(EntryType type, bool isSignIn, string dbUser, string dbName, string dbServer,
                                       string appLogin, int moduleCode, string errorMessage)
        {
            Trace.WriteLine(string.Format("Licence proof: {0} {1} user={2} db={3} server={4} login={5} module={6} {7} ({8}: {9})",
                isSignIn ? "sign-in" : "sign-off", type, dbUser, dbName, dbServer, appLogin, moduleCode, errorMessage,
                _providerName, _connectionString));
        }
    }
}
