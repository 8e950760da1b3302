using System;
using System.Linq;

namespace AlleVia.SMAP.Base.Licensing
{
    public enum LIC_PRODUCTS
    {
        None,
        LIC_SIEMENS_SMAP_PARTFINDER_LIB,
        LIC_SIEMENS_SMAP_PARTREALSIZE_BDY,
    }

    /// <summary>Asks the licence server for product and catalogue licences.</summary>
    public class LicenseClient
    {
        readonly string client = Environment.UserName + "@" + Environment.MachineName;

        /// <param name="interactive">true for the client that holds the program's licence.</param>
        public LicenseClient(bool interactive) { }

        /// <summary>The product whose licence is held, or None.</summary>
        public LIC_PRODUCTS Product { get; private set; }

        /// <summary>Expiry date of the held licence.</summary>
        public DateTime Expires { get; private set; }

        /// <summary>Takes the licence of the first product in the list the server grants.</summary>
        public bool GetLicense(LIC_PRODUCTS[] products, bool showErrors)
        {
            foreach (var p in products)
            {
                DateTime? exp = LicenseServer.Licenses.Checkout(p.ToString(), client);
                if (exp == null) continue;
                Product = p;
                Expires = exp.Value;
                return true;
            }
            return false;
        }

        /// <summary>The catalogue licences this client may use.</summary>
        public string[] CatLicInfo(bool refresh) => LicenseServer.Licenses.CatalogueLicenses(client);

        public LIC_PRODUCTS[] GetAllAvailableProducts(bool refresh) =>
            LicenseServer.Licenses.AvailableProducts()
                .Select(s => Enum.TryParse(s, out LIC_PRODUCTS p) ? p : LIC_PRODUCTS.None)
                .Where(p => p != LIC_PRODUCTS.None).ToArray();

        public void ReleaseLicense()
        {
            if (Product != LIC_PRODUCTS.None) LicenseServer.Licenses.Checkin(Product.ToString(), client);
            Product = LIC_PRODUCTS.None;
        }
    }
}
