using System.Xml;

namespace SellaVia.Data
{
    /// <summary>
    /// An object that writes its values as an XML fragment and reads them back.
    /// </summary>
    public interface IDataXMLValues
    {
        /// <summary>
        /// The values as an XML fragment: one or more sibling elements without a common root.
        /// </summary>
        string GetXMLValues();

        /// <summary>
        /// Reads the values from the child elements of <paramref name="xmlNode"/>, the parent of the
        /// fragment that <see cref="GetXMLValues"/> wrote. Nothing changes when it is null.
        /// </summary>
        void SetXMLValues(XmlNode xmlNode);
    }
}
