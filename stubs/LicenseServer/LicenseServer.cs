// Stand-in for the licence server that the product's licence client asks. It holds no licences:
// it refuses every product and catalogue licence and offers no products.
using System;

namespace LicenseServer
{
    public static class Licenses
    {
        /// <summary>Checks out a licence of the product for the client; returns its expiry date, or null when refused.</summary>
        public static DateTime? Checkout(string product, string client) => null;

        /// <summary>Returns the catalogue licences the client may use.</summary>
        public static string[] CatalogueLicenses(string client) => new string[0];

        /// <summary>Returns the products that have free licences.</summary>
        public static string[] AvailableProducts() => new string[0];

        /// <summary>Returns a checked-out licence.</summary>
        public static void Checkin(string product, string client) { }
    }
}
