using System.Collections.Generic;
using System.Drawing;

namespace SellaVia.Contact
{
    /// <summary>
    /// The company's contact in one country.
    /// </summary>
    public interface IContactData
    {
        /// <summary>The two-letter country code, e.g. "DE".</summary>
        string CountryID { get; }

        /// <summary>The country's 16×16 flag.</summary>
        Image Flag { get; }

        /// <summary>The postal address, one line per address line (printed in the page header).</summary>
        string Address { get; }
    }

    /// <summary>
    /// A contact of the built-in list.
    /// </summary>
    public class CountryContact : IContactData
    {
        public CountryContact(string countryID, string address)
        {
            CountryID = countryID;
            Address = address;
            Flag = new Bitmap(16, 16);
        }

        public string CountryID { get; }

        public Image Flag { get; }

        public string Address { get; }

        public override string ToString()
        {
            return CountryID;
        }
    }

    /// <summary>
    /// The contacts of all countries.
    /// </summary>
    public class CountryContactList
    {
        public List<IContactData> Countries { get; } = new List<IContactData>();
    }
}
