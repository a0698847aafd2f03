using System;
using System.Diagnostics;

namespace SellaVia
{
    /// <summary>
    /// Opens a new message in the user's e-mail program.
    /// </summary>
    public static class EMail
    {
        /// <summary>
        /// Starts a "mailto:" message to the address with the subject and body filled in. Throws
        /// when no e-mail program is registered.
        /// </summary>
        public static void Start(string address, string subject, string body)
        {
            string uri = "mailto:" + address
                         + "?subject=" + Uri.EscapeDataString(subject ?? "")
                         + "&body=" + Uri.EscapeDataString(body ?? "");
            Process.Start(uri);
        }
    }
}
