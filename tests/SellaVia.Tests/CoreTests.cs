using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Resources;
using System.Threading;
using System.Windows.Forms;
using System.Xml;
using NUnit.Framework;
using SellaVia.XML;

namespace SellaVia.Tests
{
    public class CoreTests
    {
        private enum Shape
        {
            [Description("ShapeRound")] Round,
            Square
        }

        [Test]
        public void SettingsSurviveSaveAndLoad()
        {
            string folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
            try
            {
                Setting.Load(folder, "Test");
                Setting.SetValue("PartsListWizard\\Tables", "Splitter_H", "120");
                Setting.SetValue("Options", "PlusOn", true.ToString());
                Setting.SetValue<double>("Margins", "Factor", 1.5);
                Setting.SetValue("Options", "Broken", "abc");
                Setting.Save();
                Setting.SetValue("PartsListWizard\\Tables", "Splitter_H", "999"); // not saved

                Setting.Load(folder, "Test");
                Assert.That(Setting.GetValue("PartsListWizard\\Tables", "Splitter_H", 0), Is.EqualTo(120));
                Assert.That(Setting.GetValue("Options", "PlusOn", false), Is.True);
                Assert.That(Setting.GetValue("Margins", "Factor", 0.0), Is.EqualTo(1.5));
                Assert.That(Setting.GetValue("Options", "Broken", 7), Is.EqualTo(7));
                Assert.That(Setting.GetValue("MainForm", "Left", (object)25), Is.EqualTo(25));

                Setting.Load(Path.Combine(folder, "Other.xml"), "Test");
                Assert.That(Setting.GetValue("Options", "PlusOn", "none"), Is.EqualTo("none"));
            }
            finally
            {
                if (Directory.Exists(folder)) Directory.Delete(folder, true);
            }
        }

        [Test]
        public void XmlFragmentsKeepFreeTextAndReadNumbersOfAnyCulture()
        {
            const string text = "Pos. \"A\" <1> & 'B'\r\nline 2";
            CultureInfo culture = Thread.CurrentThread.CurrentCulture;
            try
            {
                Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
                string written = XMLFunctions.ValueString("Position", new[] { "value", text, "width", 1234.5.ToString("0.##") })
                                 + XMLFunctions.ValueString("Count", "1.5")
                                 + XMLFunctions.ValueString("Form", "Square");
                var doc = new XmlDocument();
                doc.LoadXml("<root>" + written + "</root>");
                XmlNode position = doc.DocumentElement.SelectSingleNode("Position");

                Thread.CurrentThread.CurrentCulture = new CultureInfo("en-US");
                Assert.That(XMLFunctions.GetAttributes(position, "value", ""), Is.EqualTo(text));
                Assert.That(XMLFunctions.GetAttributes(position, "width", 0.0), Is.EqualTo(1234.5));

                Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
                Assert.That(XMLFunctions.GetAttributes(doc.DocumentElement.SelectSingleNode("Count"), "value", 0.0), Is.EqualTo(1.5));
                Assert.That(XMLFunctions.GetAttributes(position, "Value", -1.0), Is.EqualTo(-1.0));
                Assert.That(XMLFunctions.GetAttributes(position, "value", 3), Is.EqualTo(3));
                Assert.That(XMLFunctions.GetAttributes(doc.DocumentElement.SelectSingleNode("Missing"), "value", 2), Is.EqualTo(2));

                Assert.That(XMLFunctions.ParseEnum(doc.DocumentElement, "Form", "value", Shape.Round), Is.EqualTo(Shape.Square));
                Assert.That(XMLFunctions.ParseEnum(position, "value", Shape.Round), Is.EqualTo(Shape.Round));
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = culture;
            }
        }

        [Test]
        public void DescriptionIsTheAttributeTextOrTheMemberName()
        {
            Assert.That(DescriptionAttribute.GetDescription(Shape.Round), Is.EqualTo("ShapeRound"));
            Assert.That(DescriptionAttribute.GetDescription(Shape.Square), Is.EqualTo("Square"));
        }

        [Test]
        public void ImagesAndStringsLoadFromTheResources()
        {
            var resources = new ResourceManager("SellaVia.Resources", typeof(Setting).Assembly);
            Assert.That(resources.GetString("SaveChanges"), Is.EqualTo("Änderungen speichern?"));
            Assert.That(resources.GetObject("Dalnono_Logo"), Is.InstanceOf<Bitmap>());
            Assert.That(resources.GetObject("Meldator_L_Tuna_weiß"), Is.InstanceOf<Icon>());
        }

        [TestCase(false, DialogResult.Cancel, "file.cre", true, false)]
        [TestCase(true, DialogResult.No, "file.cre", true, false)]
        [TestCase(true, DialogResult.Cancel, "file.cre", false, false)]
        [TestCase(true, DialogResult.Yes, "file.cre", true, true)]
        [TestCase(true, DialogResult.Yes, "", false, false)] // Save As dialog cancelled
        public void SecurityQuestionSavesOrStops(bool changed, DialogResult answer, string fileName, bool goOn, bool saved)
        {
            var owner = new Document { Changed = changed };
            var loadSave = new ScriptedLoadSave(owner, answer) { FileName = fileName };

            Assert.That(loadSave.SecurityQuestion(), Is.EqualTo(goOn));
            Assert.That(owner.Saved, Is.EqualTo(saved));
            Assert.That(loadSave.Questions, Is.EqualTo(changed ? new[] { "Änderungen speichern?" } : new string[0]));
        }

        private class Document : ILoadSave
        {
            public bool Changed;
            public bool Saved;

            public bool Load() { return false; }

            public bool Save() { Saved = true; return false; }

            public bool DataChanged() { return Changed; }
        }

        private class ScriptedLoadSave : LoadSave
        {
            private readonly DialogResult mAnswer;
            public readonly List<string> Questions = new List<string>();

            public ScriptedLoadSave(ILoadSave owner, DialogResult answer) : base(owner, null, null)
            {
                mAnswer = answer;
            }

            protected override DialogResult Ask(string question)
            {
                Questions.Add(question);
                return mAnswer;
            }

            protected override bool ChooseFile(FileDialog dialog)
            {
                return false;
            }
        }
    }
}
