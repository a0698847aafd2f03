/*
 * Builds the company's contact address for each country once, on first read, and shows the list in
 * a modal dialog. The dialog has a country list on the left, and the selected country fills a
 * read-only address box. Each address is the company name from the resources followed by street,
 * town and web line, joined with line breaks.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using SellaVia.My.Resources;

namespace SellaVia.Contact
{
    /// <summary>
    /// The company's contacts by country, and the dialog that lists them.
    /// </summary>
    public static class DalnonoContact
    {
        /// <summary>
        /// Stays null until CountryContacts is first read and then keeps that one list.
        /// </summary>
        private static CountryContactList mCountryContacts;

        /// <summary>
        /// The built-in contact list, "DE" first. The addresses are placeholders.
        /// </summary>
        public static CountryContactList CountryContacts
        {
            get
            {
                // Only the first read builds the list; later reads return the same instance, so
                // anything callers add to Countries stays.
                if (mCountryContacts == null)
                {
                    var list = new CountryContactList();
                    list.Countries.Add(Create("DE", "Beispielstraße 1", "DE-00000 Beispielstadt", "www.company.example"));
                    list.Countries.Add(Create("AT", "Beispielgasse 1", "AT-0000 Beispielstadt", "www.company.example/at"));
                    list.Countries.Add(Create("CH", "Beispielweg 1", "CH-0000 Beispielstadt", "www.company.example/ch"));
                    list.Countries.Add(Create("IT", "Via Esempio 1", "IT-00000 Città Esempio", "www.company.example/it"));
                    list.Countries.Add(Create("NL", "Voorbeeldstraat 1", "NL-0000 AA Voorbeeldstad", "www.company.example/nl"));
                    list.Countries.Add(Create("PL", "ul. Przykładowa 1", "PL-00-000 Przykładowo", "www.company.example/pl"));
                    mCountryContacts = list;
                }
                return mCountryContacts;
            }
        }

        /// <summary>
        /// Shows the contacts: the countries on the left, the selected one's address on the right.
        /// </summary>
        public static void Show()
        {
            // The using block disposes the form after ShowDialog returns, because a form shown
            // modally is not disposed when it closes.
            using (var dialog = new ContactDialog())
            {
                dialog.ShowDialog();
            }
        }

        private static CountryContact Create(string countryID, string street, string town, string web)
        {
            // Gives a four-line address: company name, street, town, web line.
            return new CountryContact(countryID, string.Join(Environment.NewLine, Resources.DALNONOCompany, street, town, web));
        }

        private sealed class ContactDialog : Form
        {
            private readonly ListBox mCountries = new ListBox();
            private readonly TextBox mAddress = new TextBox();

            public ContactDialog()
            {
                Text = Resources.DALNONOCompany;
                ClientSize = new Size(420, 180);
                FormBorderStyle = FormBorderStyle.FixedDialog;
                MaximizeBox = false;
                MinimizeBox = false;
                StartPosition = FormStartPosition.CenterParent;

                mCountries.Dock = DockStyle.Left;
                mCountries.Width = 80;
                mAddress.Dock = DockStyle.Fill;
                mAddress.Multiline = true;
                mAddress.ReadOnly = true;
                // The address box is added before the docked list because docking lays out the
                // last added control first. The list therefore takes the left 80 pixels and the
                // box fills the rest.
                Controls.Add(mAddress);
                Controls.Add(mCountries);

                foreach (IContactData contact in CountryContacts.Countries) mCountries.Items.Add(contact);
                // The item is the contact itself, shown by its ToString as the country code; with
                // no selection the box is cleared.
                mCountries.SelectedIndexChanged += (sender, e) =>
                    mAddress.Text = ((IContactData)mCountries.SelectedItem)?.Address ?? "";
                // Setting the index raises SelectedIndexChanged, so this must follow the handler
                // hookup for the dialog to open with an address shown.
                if (mCountries.Items.Count > 0) mCountries.SelectedIndex = 0;
            }
        }
    }
}
