using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Xml;

namespace SellaVia.Data
{
    /// <summary>
    /// Arguments of <see cref="StructureData.AddNewElement"/>.
    /// </summary>
    public class AddNewStructureElementEventArgs : EventArgs
    {
    }

    /// <summary>
    /// The application's data: a tree project → components → positions, the selected element and
    /// the input form that edits it, and the file in which the tree is kept.
    /// </summary>
    public class StructureData
    {
        private const string ComponentTag = "StructureComponent";
        private const string PositionTag = "StructurePosition";

        private static StructureData _instance;

        private readonly Assembly _appAssembly;
        private readonly string _name;
        private Type _positionType;
        private DataElement _selectedElement;
        private Form _activeForm;
        private IDataSelectedElementHandling _activeHandler;
        private int _activations;

        /// <summary>
        /// Creates the data with an empty project (see <see cref="Clear"/>).
        /// </summary>
        /// <param name="appAssembly">The assembly that holds the application's StructurePosition type.</param>
        /// <param name="name">The name written into the file's root element.</param>
        public StructureData(Assembly appAssembly, string name)
        {
            _appAssembly = appAssembly;
            _name = name ?? string.Empty;
            DefaultFileExtension = string.Empty;
            if (_instance == null) _instance = this;
            NewProject();
        }

        /// <summary>The first instance created: the application's data.</summary>
        public static StructureData GetInstance()
        {
            return _instance;
        }

        /// <summary>Raised after the selected element has changed.</summary>
        public event EventHandler SelectedElementChanged;

        /// <summary>Raised during a selection change when the selected element's type differs from the old one.</summary>
        public event EventHandler SelectedElementTypeChanged;

        /// <summary>Raised after an element has been added to the tree.</summary>
        public event EventHandler<AddNewStructureElementEventArgs> AddNewElement;

        /// <summary>Raised when the tree or an element's caption has changed, for the explorer.</summary>
        internal event EventHandler StructureChanged;

        /// <summary>The extension added to a file name that has none.</summary>
        public string DefaultFileExtension { get; set; }

        /// <summary>True when the tree has changed since the last Load, Save or Clear.</summary>
        public bool Changed { get; protected set; }

        /// <summary>The project (the top of the tree).</summary>
        public StructureProject Project { get; private set; }

        /// <summary>The invisible component that holds the project's components.</summary>
        public StructureComponent RootComponent { get; private set; }

        /// <summary>
        /// The element being edited. Setting it tells the active form to write back its edits
        /// (old element still selected), switches, raises SelectedElementTypeChanged if the type
        /// changed, then SelectedElementChanged, and lets the active form load the new element.
        /// </summary>
        public DataElement SelectedElement
        {
            get { return _selectedElement; }
            set
            {
                if (ReferenceEquals(value, _selectedElement)) return;
                WriteBack();
                Type oldType = _selectedElement == null ? null : _selectedElement.GetType();
                _selectedElement = value;
                int activations = _activations;
                if ((value == null ? null : value.GetType()) != oldType && SelectedElementTypeChanged != null)
                    SelectedElementTypeChanged(this, EventArgs.Empty);
                if (SelectedElementChanged != null) SelectedElementChanged(this, EventArgs.Empty);
                // A form activated during the type change has loaded the element already.
                if (_activeHandler != null && activations == _activations)
                    _activeHandler.DataSelectedElementChanged(this, EventArgs.Empty);
            }
        }

        /// <summary>
        /// Makes <paramref name="form"/> (docked beside the others) the visible input form that
        /// handles the selection, hides the one before, and lets it load the selected element.
        /// </summary>
        public void ActivateForm(Form form)
        {
            if (_activeForm != null && !ReferenceEquals(_activeForm, form)) _activeForm.Hide();
            _activeForm = form;
            _activeHandler = form as IDataSelectedElementHandling;
            _activations++;
            if (form == null) return;
            form.Show();
            form.BringToFront();
            if (_activeHandler != null && _selectedElement != null)
                _activeHandler.DataSelectedElementChanged(this, EventArgs.Empty);
        }

        /// <summary>
        /// The element of the current component (the selected one, or the selected position's)
        /// whose Text equals <paramref name="text"/>; null if there is none.
        /// </summary>
        public StructureElement CurrentComponentContains(string text)
        {
            return CurrentComponent().List.FirstOrDefault(e => e.Text == text);
        }

        /// <summary>
        /// Adds a position to the current component, a component to the project, and selects it.
        /// </summary>
        public void AddElement(StructureElement element)
        {
            StructureComponent target = element is StructureComponent ? RootComponent : CurrentComponent();
            target.List.Add(element);
            MarkChanged();
            if (AddNewElement != null) AddNewElement(this, new AddNewStructureElementEventArgs());
            SelectedElement = element;
        }

        /// <summary>
        /// Puts <paramref name="newElement"/> in the place of <paramref name="oldElement"/>. If the old
        /// one was selected, the new one is selected in its place; otherwise the selection moves to
        /// the new one unless <paramref name="keepSelection"/> is set.
        /// </summary>
        public void ReplaceElement(StructureElement oldElement, StructureElement newElement, bool keepSelection)
        {
            StructureComponent parent = FindParent(RootComponent, oldElement);
            if (parent == null) throw new ArgumentException("The element is not part of the tree.", "oldElement");
            parent.List[parent.List.IndexOf(oldElement)] = newElement;
            MarkChanged();
            if (!keepSelection || ReferenceEquals(_selectedElement, oldElement)) SelectedElement = newElement;
        }

        /// <summary>Reads a file written by <see cref="Save"/> and selects its first position.</summary>
        public void Load(string fileName)
        {
            var doc = new XmlDocument();
            doc.Load(WithExtension(fileName));
            var project = new StructureProject();
            XmlElement node = doc.DocumentElement["Project"];
            if (node != null)
            {
                project.Text = node.GetAttribute("Text");
                project.PrNr = node.GetAttribute("PrNr");
                for (int i = 0; i < project.BP.Length; i++) project.BP[i] = node.GetAttribute("BP" + i);
                for (int i = 0; i < project.Adr.Length; i++) project.Adr[i] = node.GetAttribute("Adr" + i);
            }
            var root = new StructureComponent();
            ReadChildren(doc.DocumentElement, root);
            SetTree(project, root);
        }

        /// <summary>
        /// Writes the tree as XML: the project fields, the components, and for each position the
        /// fragment of its GetXMLValues. The active form writes its edits back first.
        /// </summary>
        public void Save(string fileName)
        {
            WriteBack();
            var doc = new XmlDocument();
            doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", null));
            XmlElement root = doc.CreateElement("StructureData");
            root.SetAttribute("Name", _name);
            doc.AppendChild(root);
            XmlElement node = doc.CreateElement("Project");
            node.SetAttribute("Text", Project.Text);
            node.SetAttribute("PrNr", Project.PrNr);
            for (int i = 0; i < Project.BP.Length; i++) node.SetAttribute("BP" + i, Project.BP[i]);
            for (int i = 0; i < Project.Adr.Length; i++) node.SetAttribute("Adr" + i, Project.Adr[i]);
            root.AppendChild(node);
            WriteChildren(root, RootComponent);
            doc.Save(WithExtension(fileName));
            Changed = false;
        }

        /// <summary>
        /// Starts an empty project: one component with one position cloned from
        /// <see cref="StructureComponent.SpecificationForNewPosition"/>, which is selected.
        /// </summary>
        public void Clear()
        {
            NewProject();
            SetTree(Project, RootComponent);
        }

        /// <summary>A new component named "Bauteil n", n the first number free in the project.</summary>
        internal StructureComponent NewComponent()
        {
            return new StructureComponent { Text = FreeName(RootComponent, "Bauteil ") };
        }

        /// <summary>
        /// A new position for the current component: a clone of the specification (or a new
        /// instance of the application's position type), named with the first free number.
        /// </summary>
        internal StructurePosition NewPosition()
        {
            return NewPosition(CurrentComponent());
        }

        /// <summary>Removes an element (not the project) and selects its parent if the selection went with it.</summary>
        internal void RemoveElement(StructureElement element)
        {
            StructureComponent parent = FindParent(RootComponent, element);
            if (parent == null) return;
            parent.List.Remove(element);
            MarkChanged();
            var selected = _selectedElement as StructureElement;
            if (selected != null && selected != Project && FindParent(RootComponent, selected) == null)
                SelectedElement = parent == RootComponent ? (DataElement)Project : parent;
        }

        /// <summary>The first position of the tree in display order, or null.</summary>
        internal StructurePosition FirstPosition(StructureComponent component)
        {
            foreach (StructureElement element in component.List)
            {
                var position = element as StructurePosition;
                if (position == null && element is StructureComponent) position = FirstPosition((StructureComponent)element);
                if (position != null) return position;
            }
            return null;
        }

        private void NewProject()
        {
            Project = new StructureProject { Text = "Projekt" };
            RootComponent = new StructureComponent();
            StructureComponent component = NewComponent();
            RootComponent.List.Add(component);
            component.List.Add(NewPosition(component));
        }

        /// <summary>Takes a new tree, selects its first position (or the project), and marks it unchanged.</summary>
        private void SetTree(StructureProject project, StructureComponent root)
        {
            Project = project;
            RootComponent = root;
            if (StructureChanged != null) StructureChanged(this, EventArgs.Empty);
            SelectedElement = (DataElement)FirstPosition(root) ?? project;
            Changed = false;
        }

        private StructurePosition NewPosition(StructureComponent component)
        {
            StructurePosition spec = StructureComponent.SpecificationForNewPosition;
            StructurePosition position = spec != null ? (StructurePosition)spec.Clone() : CreatePosition();
            position.Text = FreeName(component, "");
            return position;
        }

        /// <summary>The active form writes its edits into the selected element; a change of its values marks the data changed.</summary>
        private void WriteBack()
        {
            var element = _selectedElement as StructureElement;
            if (_activeHandler == null || _selectedElement == null) return;
            string before = element == null ? null : element.EditedValues;
            _activeHandler.DataSelectedElementChanging(this, EventArgs.Empty);
            if (element != null && element.EditedValues != before) MarkChanged();
        }

        private void MarkChanged()
        {
            Changed = true;
            if (StructureChanged != null) StructureChanged(this, EventArgs.Empty);
        }

        /// <summary>The selected component, the selected element's component, else the first component.</summary>
        private StructureComponent CurrentComponent()
        {
            var component = _selectedElement as StructureComponent;
            if (component != null && component != RootComponent) return component;
            var element = _selectedElement as StructureElement;
            StructureComponent parent = element == null ? null : FindParent(RootComponent, element);
            if (parent != null) return parent;
            return RootComponent.List.OfType<StructureComponent>().FirstOrDefault() ?? RootComponent;
        }

        private static StructureComponent FindParent(StructureComponent component, StructureElement element)
        {
            foreach (StructureElement child in component.List)
            {
                if (ReferenceEquals(child, element)) return component;
                var sub = child as StructureComponent;
                StructureComponent found = sub == null ? null : FindParent(sub, element);
                if (found != null) return found;
            }
            return null;
        }

        private static string FreeName(StructureComponent component, string prefix)
        {
            int n = 1;
            while (component.List.Any(e => e.Text == prefix + n)) n++;
            return prefix + n;
        }

        private StructurePosition CreatePosition()
        {
            if (_positionType == null)
            {
                Type[] types;
                try { types = _appAssembly.GetTypes(); }
                catch (ReflectionTypeLoadException ex) { types = ex.Types.Where(t => t != null).ToArray(); }
                _positionType = types.FirstOrDefault(t => !t.IsAbstract && typeof(StructurePosition).IsAssignableFrom(t)
                                                          && t.GetConstructor(Type.EmptyTypes) != null);
                if (_positionType == null)
                    throw new InvalidOperationException("No StructurePosition type in " + _appAssembly.GetName().Name + ".");
            }
            return (StructurePosition)Activator.CreateInstance(_positionType);
        }

        private void ReadChildren(XmlElement node, StructureComponent component)
        {
            foreach (XmlElement child in node.ChildNodes.OfType<XmlElement>())
            {
                if (child.Name == ComponentTag)
                {
                    var sub = new StructureComponent { Text = child.GetAttribute("Text"), Comment = child.GetAttribute("Comment") };
                    ReadChildren(child, sub);
                    component.List.Add(sub);
                }
                else if (child.Name == PositionTag)
                {
                    StructurePosition position = CreatePosition();
                    position.SetXMLValues(child);
                    component.List.Add(position);
                }
            }
        }

        private static void WriteChildren(XmlElement node, StructureComponent component)
        {
            foreach (StructureElement element in component.List)
            {
                var sub = element as StructureComponent;
                XmlElement child = node.OwnerDocument.CreateElement(sub != null ? ComponentTag : PositionTag);
                if (sub != null)
                {
                    child.SetAttribute("Text", sub.Text);
                    child.SetAttribute("Comment", sub.Comment);
                    WriteChildren(child, sub);
                }
                else
                {
                    child.InnerXml = ((StructurePosition)element).GetXMLValues();
                }
                node.AppendChild(child);
            }
        }

        private string WithExtension(string fileName)
        {
            if (string.IsNullOrEmpty(DefaultFileExtension) || Path.HasExtension(fileName)) return fileName;
            return fileName + "." + DefaultFileExtension;
        }
    }
}
