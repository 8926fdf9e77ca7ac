// Stand-in for the vendor's security library: the per-product security context of the current connection profile.
using Ixtelix.Ces.Api;

namespace Ixtelix.Security
{
    public class Security
    {
        public Security(Products product)
        {
            Product = product;
        }

        public Products Product { get; }

        /// <summary>Connection profile the context belongs to; set on every profile change.</summary>
        public string ProfileName { get; set; }
    }
}
