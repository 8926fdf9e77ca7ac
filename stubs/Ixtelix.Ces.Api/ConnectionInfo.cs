// Stand-in for the vendor's connection-profile library: the connection of the profile named in ProfileName.
namespace Ixtelix.Ces.Api
{
    public class ConnectionInfo
    {
        private string _profileName;

        /// <summary>Setting the name reads that profile from the profile file; an unknown name throws.</summary>
        public string ProfileName
        {
            get => _profileName;
            set
            {
                CesProfile = ProfileStore.Find(value);
                _profileName = value;
            }
        }

        public CesProfile CesProfile { get; private set; }

        public string ProviderName => CesProfile?.ProviderName;

        public string ConnectionString => CesProfile?.ConnectionString;
    }
}
