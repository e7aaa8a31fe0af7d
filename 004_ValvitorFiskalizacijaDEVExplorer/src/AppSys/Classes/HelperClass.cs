using System;
using System.Security.Cryptography.X509Certificates;

namespace Valvitor.FiskalizacijaDEV.Explorer.AppSys.Classes
{
    /// <summary>
    /// Klasa za opće metode i varijable
    /// </summary>
    internal static class HelperClass
    {
        /// <summary>
        /// Certifikat za spajanje na FI servis
        /// </summary>
        internal static System.Security.Cryptography.X509Certificates.X509Certificate2 Certifikat = null;

        /// <summary>
        /// Dohvaćamo OIB iz certifikata
        /// </summary>
        internal static string DohvatiOibIzCertifikata()
        {
            // Any exception while reading the subject name yields null, so callers get three
            // results: null on failure, an empty string when no certificate is loaded or no O=
            // entry exists, and otherwise the value.
            try
            {
                string Oib = "";

                if (Certifikat != null)
                {
                    // One entry a line and no quotes, so a value that holds a comma stays whole.
                    string[] nameEntries = Certifikat.SubjectName.Decode(X500DistinguishedNameFlags.UseNewLines | X500DistinguishedNameFlags.DoNotUseQuotes).Split('\r', '\n');
                    foreach (string nameEntry in nameEntries)
                    {
                        if (nameEntry.Trim().StartsWith("O="))
                        {
                            // Takes the last 11 characters of the O= entry as the number; if
                            // several O= entries exist, the last one wins.
                            Oib = nameEntry.Substring(nameEntry.Length - 11);
                        }
                    }
                }

                return Oib;
            }
            catch
            {
                return null;
            }
        }

        internal static bool CheckOib(string oibToCheck)
        {
            string oib = DohvatiOibIzCertifikata();
            // Null, empty or wrong-length input is rejected before comparing, so it never matches
            // an empty result.
            if (!String.IsNullOrEmpty(oibToCheck) && oibToCheck.Length == 11 && oibToCheck == oib)
                return true;
            return false;
        }

        /// <summary>
        /// Metoda koja otvara prozor preglednika za određenu adresu
        /// </summary>
        internal static void StartIE(string sURL)
        {
            // UseShellExecute hands the address to the shell, which opens it in the default
            // browser.
            System.Diagnostics.ProcessStartInfo oProInfo = new System.Diagnostics.ProcessStartInfo() { UseShellExecute = true, FileName = sURL, WindowStyle = System.Diagnostics.ProcessWindowStyle.Normal };
            // Mono's shell execute never reaches xdg-open, so there the address goes to xdg-open itself.
            if (Environment.OSVersion.Platform == PlatformID.Unix)
                oProInfo = new System.Diagnostics.ProcessStartInfo("xdg-open", sURL) { UseShellExecute = false };
            using (System.Diagnostics.Process.Start(oProInfo)) { }
        }
    }
}
