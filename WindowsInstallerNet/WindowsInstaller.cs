using System;
using System.Collections.Generic;
using System.IO;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Windows.Forms;

namespace WindowsInstallerNet
{
    /// <summary>
    /// Module of static helpers over the Windows Installer COM object. Every public method creates
    /// its own Installer instance; each lookup matches a product on both the display name and the
    /// UpgradeCode, and the name and the code must both be equal, case sensitive, for a product to
    /// count.
    /// </summary>
    [HideModuleName]
    public static class WI
    {
        /// <summary>
        /// Espande le variabili d'ambiente del percorso e rimuove la barra rovesciata finale.
        /// </summary>
        private static string NormalizzaPercorso(string Percorso)
        {
            string ret;
            ret = Environment.ExpandEnvironmentVariables(Percorso);
            // Only one trailing backslash is removed, so "C:\Setup\" becomes "C:\Setup" and
            // callers can append @"\" + file name without doubling it. An empty input stays empty.
            if (Operators.CompareString(Strings.Right(ret, 1), @"\", false) == 0)
            {
                ret = Strings.Left(ret, Strings.Len(ret) - 1);
            }
            return ret;
        }

        /// <summary>
        /// Restituisce il numero di versione di un prodotto, installato attraverso MWI, in funzione del suo nome e del codice di aggiornamento sotto forma di stringa estesa.
        /// </summary>
        /// <param name="InstalledProductName">Nome installazione
        ///  (Informazioni tecniche -> Aggiunta/rimozione programmi).</param>
        /// <param name="UpdateCode">Codice di aggiornamento del prodotto.</param>
        /// <param name="StringaEstesa">Versione informativa</param>
        /// <returns>Stringa vuota, se il prodotto non è installato.</returns>
        /// <remarks>La versione informativa, estesa, è nel formato major.minor.0000.greater_minor</remarks>
        public static string GetMWIInstalledProductVersion(string InstalledProductName, string UpdateCode, bool StringaEstesa = true)
        {
            string ret;
            try {
                WindowsInstaller.Installer MWI;
                MWI = (WindowsInstaller.Installer)Interaction.CreateObject("WindowsInstaller.Installer");
                // No UI is shown, since this method only queries product data.
                MWI.UILevel = WindowsInstaller.MsiUILevel.msiUILevelNone;

                int i;
                string ProductCode, cProductName;
                WindowsInstaller.Session MWISess;
                string cUpdateCode;
                string[] VersionString;
                int Major, Minor, GreaterMinor;

                for (i = 0; i <= MWI.Products.Count - 1; i++)
                {
                    ProductCode = MWI.Products[i];
                    cProductName = MWI.get_ProductInfo(ProductCode, "InstalledProductName");
                    if (Operators.CompareString(cProductName, InstalledProductName, false) == 0)
                    {
                        MWISess = MWI.OpenProduct(ProductCode);
                        // A product whose session cannot be opened is skipped rather than treated
                        // as a failure.
                        if (!ReferenceEquals(MWISess, null))
                        {
                            cUpdateCode = MWISess.get_ProductProperty("UpgradeCode");
                            if (Operators.CompareString(cUpdateCode, UpdateCode, false) == 0)
                            {
                                VersionString = Strings.Split(MWI.get_ProductInfo(ProductCode, "VersionString"), ".", -1, CompareMethod.Binary);
                                if (StringaEstesa)
                                {
                                    // The extended form needs at least three numeric parts; a
                                    // shorter or non-numeric VersionString throws here and the
                                    // method returns an empty string.
                                    Major = int.Parse(VersionString[0]);
                                    Minor = int.Parse(VersionString[1]);
                                    GreaterMinor = int.Parse(VersionString[2]);
                                    // Each part is padded to four digits and a fixed "0000" is put
                                    // third: "5.2.17" becomes "0005.0002.0000.0017". Any fourth
                                    // part of the original version is dropped.
                                    ret = Major.ToString("0000") + "." + Minor.ToString("0000") + ".0000." + GreaterMinor.ToString("0000");
                                }
                                else
                                {
                                    // Split then Join on "." gives back the VersionString
                                    // unchanged.
                                    ret = Strings.Join(VersionString, ".");
                                }
                                // The first product matching both name and UpgradeCode wins; any
                                // later matches are never examined.
                                return ret;
                            }
                        }
                    }
                }
                ret = string.Empty;
            }
            catch (Exception)
            {
                // Every failure, whether COM creation, a lookup or parsing, is reported as "not
                // installed" through the empty string.
                ret = string.Empty;
            }
            return ret;
        }

        /// <summary>
        /// Restituisce il percorso del file di origine del prodotto.
        /// </summary>
        /// <param name="InstalledProductName">Nome installazione
        ///  (Informazioni tecniche -> Aggiunta/rimozione programmi).</param>
        /// <param name="UpdateCode">Codice di aggiornamento del prodotto.</param>
        /// <returns>Stringa vuota, se il prodotto non è installato</returns>
        public static string GetMWIInstalledProductInstallSource(string InstalledProductName, string UpdateCode)
        {
            string ret;
            try {
                WindowsInstaller.Installer MWI;
                MWI = (WindowsInstaller.Installer)Interaction.CreateObject("WindowsInstaller.Installer");
                MWI.UILevel = WindowsInstaller.MsiUILevel.msiUILevelNone;

                int i;
                string ProductCode, cProductName;
                WindowsInstaller.Session MWISess;
                string cUpdateCode, isrc;

                for (i = 0; i <= MWI.Products.Count - 1; ++i)
                {
                    ProductCode = MWI.Products[i];
                    cProductName = MWI.get_ProductInfo(ProductCode, "InstalledProductName");
                    if (Operators.CompareString(cProductName, InstalledProductName, false) == 0)
                    {
                        MWISess = MWI.OpenProduct(ProductCode);
                        if (!ReferenceEquals(MWISess, null))
                        {
                            cUpdateCode = MWISess.get_ProductProperty("UpgradeCode");
                            if (Operators.CompareString(cUpdateCode, UpdateCode, false) == 0)
                            {
                                isrc = MWI.get_ProductInfo(ProductCode, "InstallSource");
                                // The installer's InstallSource is stored with a trailing
                                // backslash; it is normalized so callers can append a file name.
                                ret = NormalizzaPercorso(isrc);
                                return ret;
                            }
                        }
                    }

                }
                ret = string.Empty;
            }
            catch (Exception)
            {
                ret = string.Empty;
            }
            return ret;
        }
        #region Installa aggiornamenti vari

        /// <summary>
        /// Installa un aggiornamento
        /// </summary>
        /// <param name="InstalledProductName">Nome installazione
        ///  (Informazioni tecniche -> Aggiunta/rimozione programmi).</param>
        /// <param name="UpdateCode">Codice di aggiornamento del prodotto.</param>
        /// <param name="PackagePath">Percorso del pacchetto di installazione.</param>
        /// <remarks>Se il prodotto è già installato, il pacchetto viene copiato
        /// nella cartella di origine dell'installazione e installato da lì.</remarks>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining | System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)]
        public static bool InstallaAggiornamento(string InstalledProductName, string UpdateCode, string PackagePath)
        {
            bool ret;
            try {
                string origine = GetMWIInstalledProductInstallSource(InstalledProductName, UpdateCode);
                // An empty source means the product was not found or the lookup failed. In that
                // case the package is installed from where it already is, without copying.
                if (origine.Length > 0) {
                    origine = origine + @"\" + Path.GetFileName(PackagePath);
                    // Copying into the source folder overwrites an existing file of the same name,
                    // and a copy failure aborts the install through the catch below.
                    File.Copy(PackagePath, origine, true);
                }
                else {
                    origine = PackagePath;
                }
                WindowsInstaller.Installer MWI;
                string PropertyValues;
                MWI = (WindowsInstaller.Installer)Interaction.CreateObject("WindowsInstaller.Installer");
                // Basic UI with progress only and no Cancel button, so the user sees the install
                // but cannot stop it halfway.
                MWI.UILevel = WindowsInstaller.MsiUILevel.msiUILevelBasic | WindowsInstaller.MsiUILevel.msiUILevelHideCancel | WindowsInstaller.MsiUILevel.msiUILevelProgressOnly;
                PropertyValues = string.Empty;
                MWI.InstallProduct(origine, PropertyValues);
                ret = true;
            }
            catch (Exception ex)
            {
                // This is the only method that reports errors to the user. It uses the application
                // title from My.MyProject as the caption, while the other methods fail silently.
                MessageBox.Show(ex.Message, My.MyProject.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand);
                ret = false;
            }
            return ret;
        }

        /// <summary>
        /// Installa un aggiornamento.
        /// </summary>
        /// <param name="InstalledProductName">Nome installazione
        ///  (Informazioni tecniche -> Aggiunta/rimozione programmi).</param>
        /// <param name="UpdateCode">Codice di aggiornamento del prodotto.</param>
        /// <param name="PackagePath">Percorso del pacchetto di aggiornamento.</param>
        public static bool InstallaPatch(string InstalledProductName, string UpdateCode, string PackagePath)
        {
            bool ret;
            try
            {
                // A patch needs the installed product: with no source found (not installed, or the
                // lookup failed) there is nothing to patch.
                string MWIProductInstallSource = GetMWIInstalledProductInstallSource(InstalledProductName, UpdateCode);
                if (MWIProductInstallSource.Length == 0) return false;
                string MWIProductSetupSource = MWIProductInstallSource + 
                    @"\" + Path.GetFileName(PackagePath);
                File.Copy(PackagePath, MWIProductSetupSource, true); // sovrascrive
                WindowsInstaller.Installer MWI;
                MWI = (WindowsInstaller.Installer)Interaction.CreateObject("WindowsInstaller.Installer");
                MWI.UILevel = WindowsInstaller.MsiUILevel.msiUILevelBasic | WindowsInstaller.MsiUILevel.msiUILevelHideCancel | WindowsInstaller.MsiUILevel.msiUILevelProgressOnly;
                // REINSTALL=ALL with REINSTALLMODE=emus reinstalls every feature after the patch,
                // rewriting files that are missing or of an equal or older version, and rewriting
                // machine and user registry data and shortcuts.
                MWI.ApplyPatch(MWIProductSetupSource, null, WindowsInstaller.MsiInstallType.msiInstallTypeDefault, "REINSTALL=ALL REINSTALLMODE=emus");
                ret = true;
            }
            catch (Exception)
            {
                // A failed copy or patch is returned as false with no message.
                ret = false;
            }
            return ret;
        }
        #endregion

        /// <summary>
        /// Verifica che il pacchetto di installazione sia nella sua posizione.
        /// </summary>
        /// <param name="InstalledProductName">Nome installazione
        ///  (Informazioni tecniche -> Aggiunta/rimozione programmi).</param>
        /// <param name="UpdateCode">Codice di aggiornamento del prodotto.</param>
        public static bool IsMWIProductPackagePresent(string InstalledProductName, string UpdateCode)
        {
            bool ret;
            try
            {
                WindowsInstaller.Installer MWI;
                MWI = (WindowsInstaller.Installer)Interaction.CreateObject("WindowsInstaller.Installer");
                MWI.UILevel = WindowsInstaller.MsiUILevel.msiUILevelNone;

                int i;
                string ProductCode, cProductName;
                WindowsInstaller.Session MWISess;
                string cUpdateCode, Product, ProductSetup;

                for (i = 0; i <= MWI.Products.Count - 1; i++)
                {
                    ProductCode = MWI.Products[i];
                    cProductName = MWI.get_ProductInfo(ProductCode, "InstalledProductName");
                    if (Operators.CompareString(cProductName, InstalledProductName, false) == 0)
                    {
                        MWISess = MWI.OpenProduct(ProductCode);
                        if (!ReferenceEquals(MWISess, null))
                        {
                            cUpdateCode = MWISess.get_ProductProperty("UpgradeCode");
                            if (Operators.CompareString(cUpdateCode, UpdateCode, false) == 0)
                            {
                                // PackageName is the name of the original package file. It is
                                // joined to the normalized InstallSource to test whether the
                                // package is still at its source.
                                Product = MWI.get_ProductInfo(ProductCode, "PackageName");
                                ProductSetup = NormalizzaPercorso(MWI.get_ProductInfo(ProductCode, "InstallSource"));
                                // When the file is missing the loop goes on, so another product
                                // matching both name and code can still return true.
                                if (File.Exists(ProductSetup + @"\" + Product))
                                {
                                    ret = true;
                                    return ret;
                                }
                            }
                        }

                    }
                }
                ret = false;
            }
            catch (Exception)
            {
                ret = false;
            }
            return ret;
        }

        /// <summary>
        /// Restituisce la lista dei prodotti installati attraverso MWI
        /// </summary>
        /// <param name="StringaEstesa">If False provides the classic string version else the version as Major.Minor.0000.GreaterMinor</param>
        public static List<WIProductInfo> GetMWIInstalledProducts(bool StringaEstesa = true)
        {
            // The list is created before the try block, so the caller always gets a list and never
            // null. It may be empty or partial.
            List<WIProductInfo> ret = new List<WIProductInfo>();
            try
            {
                WindowsInstaller.Installer MWI;
                MWI = (WindowsInstaller.Installer)Interaction.CreateObject("WindowsInstaller.Installer");
                MWI.UILevel = WindowsInstaller.MsiUILevel.msiUILevelNone;

                int i;
                string ProductCode, cProductName, cUpdateCode;
                WindowsInstaller.Session MWISess;
                string[] VersionString;
                WIProductInfo wipi;

                for (i = 0; i <= MWI.Products.Count - 1; i++)
                {
                    ProductCode = MWI.Products[i];
                    cProductName = MWI.get_ProductInfo(ProductCode, "InstalledProductName");
                    // Unlike the lookup methods, no name filter is applied here; every product
                    // whose session opens is listed.
                    MWISess = MWI.OpenProduct(ProductCode);
                    if (!ReferenceEquals(MWISess, null)) {
                        cUpdateCode = MWISess.get_ProductProperty("UpgradeCode");
                        wipi = new WIProductInfo();
                        wipi.ProductCode = ProductCode;
                        wipi.ProductUpdateCode = cUpdateCode;
                        wipi.InstalledProductName = cProductName;
                        VersionString = Strings.Split(MWI.get_ProductInfo(ProductCode, "VersionString"), ".", -1, CompareMethod.Binary);
                        int Major, Minor, GreaterMinor;
                        // A product whose version is short or not numeric keeps its classic version
                        // string, and the enumeration goes on.
                        if (StringaEstesa && VersionString.Length >= 3 && int.TryParse(VersionString[0], out Major) &&
                            int.TryParse(VersionString[1], out Minor) && int.TryParse(VersionString[2], out GreaterMinor)) {
                            wipi.InstalledVersion = Major.ToString("0000") + "." + Minor.ToString("0000") + ".0000." + GreaterMinor.ToString("0000");
                        }
                        else {
                            wipi.InstalledVersion = Strings.Join(VersionString, ".");
                        }
                        ret.Add(wipi);
                    }
                }
            }
            catch (Exception)
            {
            }
            return ret;
        }

    }


    /// <summary>
    /// A plain data holder filled by GetMWIInstalledProducts. InstalledVersion follows the extended
    /// or classic format chosen by that call.
    /// </summary>
    public class WIProductInfo
    {
        private string _ProductCode;
        private string _ProductUpdateCode;
        private string _InstalledProductName;
        private string _InstalledVersion;
        public string ProductCode
        {
            get
            {
                return _ProductCode;
            }

            set
            {
                _ProductCode = value;
            }
        }

        public string ProductUpdateCode
        {
            get
            {
                return _ProductUpdateCode;
            }

            set
            {
                _ProductUpdateCode = value;
            }
        }

        public string InstalledProductName
        {
            get
            {
                return _InstalledProductName;
            }

            set
            {
                _InstalledProductName = value;
            }
        }

        public string InstalledVersion
        {
            get
            {
                return _InstalledVersion;
            }

            set
            {
                _InstalledVersion = value;
            }
        }
    }
}
