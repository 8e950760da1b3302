using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using AlleVia.SMAP.Base;
using AlleVia.SMAP.Base.Cad;
using AlleVia.SMAP.Base.Controls;
using AlleVia.SMAP.Base.Licensing;

namespace AlleVia.SMAP.Utilities
{
    /// <summary>Start-up steps of the programs: splash, CAD version check, licence checks.</summary>
    public static class AppStarter
    {
        /// <summary>Oldest CAD version the product supports.</summary>
        static readonly Version MinCadVersion = new Version(1, 0);
        /// <summary>A licence ending within these days is announced.</summary>
        const int ExpirationWarningDays = 14;
        static Form splash;

        /// <summary>Shows a splash window with the image, unless an argument is /NOSPLASH.</summary>
        public static void ShowSplash(string[] args, Image img)
        {
            if (splash != null || (args != null && args.Any(a => a.ToUpper() == "/NOSPLASH"))) return;
            splash = new Form
            {
                FormBorderStyle = FormBorderStyle.None,
                StartPosition = FormStartPosition.CenterScreen,
                ShowInTaskbar = false,
                TopMost = true,
                ClientSize = img?.Size ?? new Size(400, 200),
                BackgroundImage = img,
            };
            if (img == null)
                splash.Controls.Add(new Label { Text = Branding.AppName, Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleCenter, Font = new Font(FontFamily.GenericSansSerif, 16) });
            splash.Show();
            Application.DoEvents();
        }

        public static void CloseSplash()
        {
            if (splash == null) return;
            splash.Close();
            splash.Dispose();
            splash = null;
        }

        /// <summary>
        /// Checks that the CAD system's version is supported (at least MinCadVersion; with exact, the
        /// same major version).
        /// </summary>
        public static bool CheckCADVersion(bool showMessage, bool exact)
        {
            Version v = CadServer.CADMan.Version;
            bool ok = v >= MinCadVersion && (!exact || v.Major == MinCadVersion.Major);
            if (!ok && showMessage)
            {
                CloseSplash();
                MsgBox.Create().Show(string.Format(LocalLRS.GetStr("strCADVersionNotSupported", "#<strCADVersionNotSupported> {0}"), v), MessageBoxIcon.Error, Branding.AppName);
            }
            return ok;
        }

        /// <summary>Announces a licence that ends soon.</summary>
        public static void LicenseExpirationCheckAndNotify(LicenseClient lic, string appName, bool silent)
        {
            if (lic.Product == LIC_PRODUCTS.None) return;
            int days = (int)Math.Ceiling((lic.Expires - DateTime.Now).TotalDays);
            if (days > ExpirationWarningDays || silent) return;
            CloseSplash();
            MsgBox.Create().Show(string.Format(LocalLRS.GetStr("strLicExpires", "#<strLicExpires> {0}"), days), MessageBoxIcon.Warning, appName);
        }

        /// <summary>
        /// The check before the program starts working: the client must hold a product licence or a
        /// catalogue licence, and with checkFolders the standard folder must exist.
        /// </summary>
        public static bool StartCheck(LicenseClient lic, bool showMessage, bool checkFolders, string appName)
        {
            string err = null;
            if (lic == null || (lic.Product == LIC_PRODUCTS.None && lic.CatLicInfo(false).Length == 0))
                err = LocalLRS.GetStr("strLicNotValid", "#<strLicNotValid>");
            else if (checkFolders && !FileServer.DirectoryExists(Settings.StandardFolder))
                err = string.Format(LocalLRS.GetStr("strNoStdFolder", "#<strNoStdFolder> {0}"), Settings.StandardFolder);
            if (err != null && showMessage)
            {
                CloseSplash();
                MsgBox.Create().Show(err, MessageBoxIcon.Information, appName);
            }
            return err == null;
        }
    }
}
