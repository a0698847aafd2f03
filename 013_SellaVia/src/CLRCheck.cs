/*
 * Checks at startup whether the running CLR reaches a fixed minimum version and, if it does not,
 * shows a localized update message box. DetectFrameworkVersion compares Environment.Version
 * against the required version and uses GetPrintableFrameworkVersion for the version text in the
 * message.
 */
using System;

namespace SellaVia
{
    public class CLRCheck
    {
        /// <summary>
        /// Ermittelt ob eine alte .NET Framework Version die Ausführung verhindert.
        /// </summary>
        /// <returns>Rückgabewert muss TRUE sein, damit der Pgm.-Start erfolgen kann.</returns>
        public static bool DetectFrameworkVersion() // Prüft ob .NET Framework 4.5? in der richtigen Version vorhanden ist.
        {
            bool returnValue = true;
            bool getInstalledLower = false;

            Version requiredVersion = new Version(4, 0, 30319, 42000); // Version: 4.6.0.0 + "RollUp-Update for Windows 8.1 and Windows Server 2012 R2 (4469062)"
            int varMajor = System.Environment.Version.Major;
            int varMinor = System.Environment.Version.Minor;
            int varRevision = System.Environment.Version.Revision;
            string varFVersionasString = System.Environment.Version.ToString();

            // CompareTo yields zero or less when the running version is at least the required one;
            // an equal version such as 4.0.30319.42000 passes, while 4.0.30319.34209 takes the
            // else branch.
            if (requiredVersion.CompareTo(System.Environment.Version) <= 0)
            {
                getInstalledLower = true;
            }

            else
            {
                string cMessageLink = string.Empty;
                string cMessageText = string.Empty;
                string cMessage;
                // A substring match on the culture name, so "de-DE" or "de-AT" selects German and
                // "en-US" selects English.
                bool variable_Is_German = System.Threading.Thread.CurrentThread.CurrentUICulture.Name.Contains("de");

                if (variable_Is_German == false)
                {
                    cMessageLink = "https://www.microsoft.com/en-US/download/details.aspx?id=48137";
                    cMessageText = String.Format("This application is build with a newer version of .NET Framework. Please update to version {0} or later to avoid problems and runtime errors.", GetPrintableFrameworkVersion(requiredVersion));
                }
                else
                {
                    // returnValue is still true here, so this branch runs whenever the culture
                    // name matched.
                    if (variable_Is_German == returnValue)
                    {
                        cMessageLink = "https://www.microsoft.com/de-DE/download/details.aspx?id=48137";
                        cMessageText = String.Format("Dieses Programm ist mit einer neueren .NET Framework Version erstellt. Bitte führen sie ein Update auf Version {0} oder aktueller aus um ggf. Probleme bzw. Laufzeitfehler zu vermeiden.", GetPrintableFrameworkVersion(requiredVersion));
                    }
                }

                cMessage = String.Format(cMessageText, GetPrintableFrameworkVersion(requiredVersion));
                // The modal box blocks until the user confirms with OK.
                Microsoft.VisualBasic.Interaction.MsgBox((object)cMessage, Microsoft.VisualBasic.MsgBoxStyle.OkOnly, (object)".NET Framework update");
            }

            // Stays false when the message was shown, so the caller can stop the start.
            return getInstalledLower;
        }

        private static string GetPrintableFrameworkVersion(Version version)
        {
            // Only major 4 with revision 42000 or higher prints as "4.6"; any other version prints
            // "x.x".
            if (version.Major == 4 && version.Revision >= 42000)
                return "4.6";
            else
                return "x.x";

        }

        /// <summary>
        /// Thresholds are tested from highest to lowest, so the first match wins: 379893 gives
        /// "4.5.2 or later", and keys below 378389 fall through to the final text.
        /// </summary>
        private static string CheckFor45DotVersion(int releaseKey)
        {
            string bRest = "or later";

            if (releaseKey >= 393295)
                return String.Format("4.6 {0}", bRest);

            if (releaseKey >= 379893)
                return String.Format("4.5.2 {0}", bRest);

            if (releaseKey >= 378675)
                return String.Format("4.5.1 {0}", bRest);

            if (releaseKey >= 378389)
                return String.Format("4.5 {0}", bRest);

            return "4.5 or later version detected ";
        }
    }
}
