using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;
using System.Security;
using System.Xml;

namespace SellaVia.Data
{
    /// <summary>
    /// Base of every element of the project tree.
    /// </summary>
    [Serializable]
    public class DataElement
    {
        /// <summary>
        /// A deep copy, made by a BinaryFormatter round trip (event subscribers go with it).
        /// </summary>
        public virtual object Clone()
        {
            var formatter = new BinaryFormatter();
            using (var stream = new MemoryStream())
            {
                formatter.Serialize(stream, this);
                stream.Position = 0;
                return formatter.Deserialize(stream);
            }
        }
    }

    /// <summary>
    /// A named element of the tree: project, component or position.
    /// </summary>
    [Serializable]
    public abstract class StructureElement : DataElement
    {
        private string _text = string.Empty;

        /// <summary>The caption in the tree; for a position its name.</summary>
        public virtual string Text
        {
            get { return _text; }
            set { _text = value ?? string.Empty; }
        }

        /// <summary>
        /// The values that the input forms write back into the element directly; comparing them
        /// before and after a write-back tells whether the data changed.
        /// </summary>
        internal virtual string EditedValues
        {
            get { return Text; }
        }
    }

    /// <summary>
    /// A component: a group of positions (or further components).
    /// </summary>
    [Serializable]
    public class StructureComponent : StructureElement
    {
        private string _comment = string.Empty;
        private readonly List<StructureElement> _list = new List<StructureElement>();

        /// <summary>
        /// The template that a new position is cloned from; the input forms set it to the position
        /// they edit.
        /// </summary>
        public static StructurePosition SpecificationForNewPosition { get; set; }

        /// <summary>A description of the component.</summary>
        public string Comment
        {
            get { return _comment; }
            set { _comment = value ?? string.Empty; }
        }

        /// <summary>The children in their order.</summary>
        public List<StructureElement> List
        {
            get { return _list; }
        }

        internal override string EditedValues
        {
            get { return Text + "\n" + Comment; }
        }
    }

    /// <summary>
    /// A position: the element that holds a design. The application derives its own position type,
    /// which needs a parameterless constructor (it is created by reflection when a file loads).
    /// </summary>
    [Serializable]
    public abstract class StructurePosition : StructureElement, IDataXMLValues
    {
        /// <summary>The position name; the same value as <see cref="StructureElement.Text"/>.</summary>
        public string Position
        {
            get { return Text; }
            set { Text = value; }
        }

        /// <summary>The state of the calculation; the base reports NOTCALCULATED.</summary>
        public virtual PositionStatus Status
        {
            get { return PositionStatus.NOTCALCULATED; }
        }

        /// <summary>Writes the position name as &lt;Position value="…"/&gt;.</summary>
        public virtual string GetXMLValues()
        {
            return "<Position value=\"" + SecurityElement.Escape(Position) + "\"/>";
        }

        /// <summary>Reads the position name from the child element Position.</summary>
        public virtual void SetXMLValues(XmlNode xmlNode)
        {
            XmlElement node = xmlNode == null ? null : xmlNode.SelectSingleNode("Position") as XmlElement;
            if (node != null) Position = node.GetAttribute("value");
        }
    }
}
