/*
 * Checks the project data model: a root component holding components and positions, plus project
 * header fields. The tests cover saving and loading through XML, the order of selection
 * notifications sent to an active form, replacing a position by name, and a project explorer tree
 * that follows the data. TestPosition is the position type that StructureData finds in the
 * assembly passed to its constructor, and it adds one value to the XML. The asserts show that a
 * new data object starts with a component "Bauteil 1" holding one position "1".
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Security;
using System.Windows.Forms;
using System.Xml;
using NUnit.Framework;
using SellaVia.Data;

namespace SellaVia.Tests
{
    /// <summary>The position type that StructureData finds in this assembly.</summary>
    [Serializable]
    public class TestPosition : StructurePosition
    {
        /// <summary>
        /// This value is written to and read from XML by the two overrides below. It is escaped on
        /// writing, so quotes and markup characters such as the a"b stored in the save/load test
        /// are read back unchanged.
        /// </summary>
        public string Value = string.Empty;

        public override string GetXMLValues()
        {
            // Appends a Value element after the base values; SetXMLValues looks up that same
            // element name, so the two must agree.
            return base.GetXMLValues() + "<Value value=\"" + SecurityElement.Escape(Value) + "\"/>";
        }

        public override void SetXMLValues(XmlNode xmlNode)
        {
            base.SetXMLValues(xmlNode);
            // A node with no Value child makes the cast yield null and GetAttribute then throws,
            // so loading depends on the node having the Value element that GetXMLValues writes.
            Value = ((XmlElement)xmlNode.SelectSingleNode("Value")).GetAttribute("value");
        }
    }

    public class StructureDataTests
    {
        /// <summary>
        /// A form that records each callback in order. Its Changing callback writes a comment into
        /// the element that is still selected, which shows that the old element is written back
        /// before the selection moves.
        /// </summary>
        private class RecordingForm : Form, IDataSelectedElementHandling
        {
            public StructureData Data;
            public readonly List<string> Calls = new List<string>();

            public void DataSelectedElementChanging(object sender, EventArgs e)
            {
                var component = (StructureComponent)Data.SelectedElement;
                Calls.Add("Changing " + component.Text);
                component.Comment = "written back";
            }

            public void DataSelectedElementChanged(object sender, EventArgs e)
            {
                Calls.Add("Changed " + ((StructureElement)Data.SelectedElement).Text);
            }
        }

        private static StructureData NewData()
        {
            // SpecificationForNewPosition is static, so it is reset before every new data object;
            // otherwise a value set by one test would carry into the next.
            StructureComponent.SpecificationForNewPosition = null;
            return new StructureData(typeof(TestPosition).Assembly, "");
        }

        /// <summary>
        /// Flattens the header fields and the whole tree into one string so two data objects can be
        /// compared in one assert. Components appear in brackets with their text, comment and
        /// children; positions appear in parentheses with their XML.
        /// </summary>
        private static string Describe(StructureData data)
        {
            StructureProject p = data.Project;
            return string.Join("|", p.Text, p.PrNr, string.Join(",", p.BP), string.Join(",", p.Adr)) + Describe(data.RootComponent);
        }

        private static string Describe(StructureComponent component)
        {
            return string.Concat(component.List.Select(e => e is StructureComponent
                ? "[" + e.Text + "/" + ((StructureComponent)e).Comment + Describe((StructureComponent)e) + "]"
                : "(" + ((TestPosition)e).GetXMLValues() + ")"));
        }

        [Test]
        public void SavedTreeLoadsBackEqual()
        {
            StructureData data = NewData();
            data.Project.BP[2] = "Halle 3";
            data.Project.Adr[1] = "Ring 1 & 2";
            data.Project.PrNr = "P-42";
            var first = (StructureComponent)data.RootComponent.List[0];
            first.Comment = "EG <Decke>";
            ((TestPosition)first.List[0]).Value = "a\"b";
            data.AddElement(new StructureComponent { Text = "Wand", Comment = "OG" });
            data.AddElement(new TestPosition { Text = "P2", Value = "x" });
            Assert.That(data.Changed, Is.True);
            Assert.That(((StructureComponent)data.RootComponent.List[1]).List.Single().Text, Is.EqualTo("P2"));

            string file = Path.GetTempFileName();
            try
            {
                data.Save(file);
                // Saving clears Changed, and a fresh data object that loads the file is not marked
                // changed either; after loading, the first position of the first component is
                // selected.
                Assert.That(data.Changed, Is.False);
                StructureData loaded = NewData();
                loaded.Load(file);
                Assert.That(Describe(loaded), Is.EqualTo(Describe(data)));
                Assert.That(loaded.SelectedElement, Is.SameAs(((StructureComponent)loaded.RootComponent.List[0]).List[0]));
                Assert.That(loaded.Changed, Is.False);
            }
            finally
            {
                File.Delete(file);
            }
        }

        [Test]
        public void SelectionWritesBackBeforeItSwitches()
        {
            StructureData data = NewData();
            var component = (StructureComponent)data.RootComponent.List[0];
            data.SelectedElement = component;
            using (var form = new RecordingForm { Data = data, ShowInTaskbar = false })
            {
                data.ActivateForm(form);
                data.SelectedElementTypeChanged += (s, e) => form.Calls.Add("TypeChanged");
                data.SelectedElementChanged += (s, e) => form.Calls.Add("SelectedElementChanged");
                data.SelectedElement = component.List[0];
                // The expected order is as follows. ActivateForm first reports the current
                // selection as Changed. Switching to the position then calls Changing while the
                // old component is still selected, raises TypeChanged and SelectedElementChanged,
                // and finally reports Changed for the new position "1".
                Assert.That(form.Calls, Is.EqualTo(new[] { "Changed Bauteil 1", "Changing Bauteil 1", "TypeChanged",
                                                           "SelectedElementChanged", "Changed 1" }));
                Assert.That(data.Changed, Is.True);
            }
        }

        [Test]
        public void AcceptedPositionReplacesTheOneOfTheSameName()
        {
            StructureData data = NewData();
            var component = (StructureComponent)data.RootComponent.List[0];
            data.SelectedElement = component.List[0];
            // Clone gives a separate position with the same name "1". CurrentComponentContains
            // looks the name up in the component of the selected position and returns null for
            // "2", which is not there.
            var edited = (TestPosition)component.List[0].Clone();
            edited.Value = "neu";

            StructureElement old = data.CurrentComponentContains("1");
            Assert.That(old, Is.SameAs(component.List[0]));
            Assert.That(data.CurrentComponentContains("2"), Is.Null);
            // The edited copy takes the old one's place in the list, and the selection moves to
            // the copy.
            data.ReplaceElement(old, edited, true);

            Assert.That(component.List, Is.EqualTo(new[] { edited }));
            Assert.That(data.SelectedElement, Is.SameAs(edited));
            Assert.That(data.Changed, Is.True);
        }

        [Test]
        public void ExplorerTreeFollowsTheData()
        {
            StructureData data = NewData();
            using (var explorer = new frmProjectExplorer { ShowInTaskbar = false })
            {
                explorer.Show();
                explorer.Display(data);
                TreeView tree = explorer.Controls.OfType<TreeView>().Single();
                TreeNode componentNode = tree.Nodes[0].Nodes[0];
                // The tree shows the project root "Projekt", then the component, then its
                // position.
                Assert.That(tree.Nodes[0].Text + "/" + componentNode.Text + "/" + componentNode.Nodes[0].Text,
                            Is.EqualTo("Projekt/Bauteil 1/1"));

                // Selecting a tree node selects the matching data element, and a position added
                // while the component is selected appears under it as the tree's new selected
                // node.
                tree.SelectedNode = componentNode;
                Assert.That(data.SelectedElement, Is.SameAs(data.RootComponent.List[0]));
                data.AddElement(new TestPosition { Text = "2" });
                Assert.That(tree.SelectedNode.Text, Is.EqualTo("2"));
                Assert.That(tree.SelectedNode.Parent.Text, Is.EqualTo("Bauteil 1"));
            }
        }

        [Test]
        public void ExplorerTreeGettingTheFocusSelectsNothing()
        {
            StructureData data = NewData();
            using (var explorer = new frmProjectExplorer { ShowInTaskbar = false })
            {
                explorer.Show();
                explorer.Display(data);
                TreeView tree = explorer.Controls.OfType<TreeView>().Single();
                // A tree without a selection selects its top node itself when it gets the focus.
                typeof(Control).GetMethod("OnGotFocus", BindingFlags.NonPublic | BindingFlags.Instance)
                               .Invoke(tree, new object[] { EventArgs.Empty });
                Assert.That(data.SelectedElement, Is.Null);
                Assert.That(tree.SelectedNode, Is.Null);
            }
        }
    }
}
