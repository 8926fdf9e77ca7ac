// Stand-in for the vendor's Topal connector library (Ixtelix.InterfaceTo): reads a Topal server's profile from a
// profile file of the connection-profile library (its DBServerName is the server's name or address).
using System;
using System.Linq;
using Ixtelix.Ces.Api;

namespace Ixtelix.InterfaceTo
{
    public class TopalConnect
    {
        /// <summary>The profile named profileName in cesFile (case-insensitive), or null when there is none.</summary>
        public CesProfile GetTopalProfile(string cesFile, string profileName) =>
            ProfileStore.Load(cesFile).FirstOrDefault(p => string.Equals(p.Name, profileName, StringComparison.OrdinalIgnoreCase));
    }
}
