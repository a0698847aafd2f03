using System;
using System.Windows.Forms;

namespace SellaVia.Data
{
    /// <summary>
    /// The project explorer: a tree of the project, its components and their positions, with a
    /// tool bar to add a component or position and to delete one. Selecting a node selects its
    /// element in <see cref="StructureData"/>; the tree follows the data's selection and changes.
    /// </summary>
    public class frmProjectExplorer : Form
    {
        // Indices into TreeViewImageList.
        private const int ProjectImage = 0;          // closed folder
        private const int ProjectSelectedImage = 1;  // open folder
        private const int PositionImage = 2;
        private const int ComponentImage = 3;
        private const int ComponentSelectedImage = 4;
        private const int PositionOpenImage = 5;     // status icons: not (yet) certified
        private const int PositionCertifiedImage = 6;

        // Indices into ToolBarImageList.
        private const int NewComponentImage = 0;
        private const int NewPositionImage = 1;
        private const int DeleteImage = 2;

        private readonly FocusTree _tree = new FocusTree();
        private readonly ToolStrip _toolStrip = new ToolStrip();
        private readonly ToolStripButton _newComponentButton;
        private readonly ToolStripButton _newPositionButton;
        private readonly ToolStripButton _deleteButton;
        private StructureData _data;
        private bool _showStatusInIcon;
        private bool _updating;

        public frmProjectExplorer()
        {
            Text = "Projekt-Explorer";
            _newComponentButton = AddButton("Neues Bauteil", NewComponentImage, NewComponent_Click);
            _newPositionButton = AddButton("Neue Position", NewPositionImage, NewPosition_Click);
            _deleteButton = AddButton("Löschen", DeleteImage, Delete_Click);
            _toolStrip.GripStyle = ToolStripGripStyle.Hidden;
            _tree.Dock = DockStyle.Fill;
            _tree.HideSelection = false;
            _tree.AfterSelect += Tree_AfterSelect;
            // The fill control first, so that the tool bar docks above it.
            Controls.Add(_tree);
            Controls.Add(_toolStrip);
            UpdateButtons();
        }

        /// <summary>
        /// Node icons: 0/1 project (closed/open folder), 2 position, 3/4 component (normal/selected),
        /// 5/6 position by status (not certified/certified) when <see cref="ShowStatusInIcon"/> is set.
        /// </summary>
        public ImageList TreeViewImageList
        {
            get { return _tree.ImageList; }
            set { _tree.ImageList = value; RebuildTree(); }
        }

        /// <summary>Tool bar icons: 0 new component, 1 new position, 2 delete.</summary>
        public ImageList ToolBarImageList
        {
            get { return _toolStrip.ImageList; }
            set
            {
                _toolStrip.ImageList = value;
                foreach (ToolStripItem item in _toolStrip.Items)
                    item.DisplayStyle = value == null ? ToolStripItemDisplayStyle.Text : ToolStripItemDisplayStyle.Image;
            }
        }

        /// <summary>Whether a position's icon shows its <see cref="PositionStatus"/>.</summary>
        public bool ShowStatusInIcon
        {
            get { return _showStatusInIcon; }
            set { _showStatusInIcon = value; RebuildTree(); }
        }

        /// <summary>
        /// Shows the explorer with <paramref name="data"/> and follows its selection and changes
        /// from now on.
        /// </summary>
        public void Display(StructureData data)
        {
            if (_data != null)
            {
                _data.SelectedElementChanged -= Data_SelectedElementChanged;
                _data.StructureChanged -= Data_StructureChanged;
            }
            _data = data;
            if (_data != null)
            {
                _data.SelectedElementChanged += Data_SelectedElementChanged;
                _data.StructureChanged += Data_StructureChanged;
            }
            RebuildTree();
            Show();
        }

        /// <summary>Selects the project.</summary>
        public void SetSelectedNode_Project()
        {
            if (_data != null) _data.SelectedElement = _data.Project;
        }

        /// <summary>Selects a position, unless one is selected: the first of the selected component, else of the project.</summary>
        public void SetSelectedNode_Position()
        {
            if (_data == null || _data.SelectedElement is StructurePosition) return;
            var component = _data.SelectedElement as StructureComponent;
            StructurePosition position = component == null ? null : _data.FirstPosition(component);
            if (position == null) position = _data.FirstPosition(_data.RootComponent);
            if (position != null) _data.SelectedElement = position;
        }

        private ToolStripButton AddButton(string text, int imageIndex, EventHandler click)
        {
            var button = new ToolStripButton(text) { ToolTipText = text, ImageIndex = imageIndex };
            button.DisplayStyle = ToolStripItemDisplayStyle.Text;
            button.Click += click;
            _toolStrip.Items.Add(button);
            return button;
        }

        private void RebuildTree()
        {
            _updating = true;
            _tree.BeginUpdate();
            _tree.Nodes.Clear();
            if (_data != null)
            {
                TreeNode projectNode = NewNode(_data.Project, ProjectImage, ProjectSelectedImage);
                _tree.Nodes.Add(projectNode);
                AddChildren(projectNode.Nodes, _data.RootComponent);
                _tree.ExpandAll();
            }
            _tree.EndUpdate();
            _updating = false;
            SelectNode();
        }

        private void AddChildren(TreeNodeCollection nodes, StructureComponent component)
        {
            foreach (StructureElement element in component.List)
            {
                var sub = element as StructureComponent;
                if (sub != null)
                {
                    TreeNode node = NewNode(sub, ComponentImage, ComponentSelectedImage);
                    nodes.Add(node);
                    AddChildren(node.Nodes, sub);
                }
                else
                {
                    int image = PositionImage;
                    var position = element as StructurePosition;
                    if (_showStatusInIcon && position != null)
                        image = position.Status == PositionStatus.CERTIFIED ? PositionCertifiedImage : PositionOpenImage;
                    nodes.Add(NewNode(element, image, image));
                }
            }
        }

        private static TreeNode NewNode(StructureElement element, int image, int selectedImage)
        {
            return new TreeNode(element.Text, image, selectedImage) { Tag = element };
        }

        private static TreeNode FindNode(TreeNodeCollection nodes, object element)
        {
            foreach (TreeNode node in nodes)
            {
                if (ReferenceEquals(node.Tag, element)) return node;
                TreeNode found = FindNode(node.Nodes, element);
                if (found != null) return found;
            }
            return null;
        }

        /// <summary>Selects the node of the data's selected element without selecting it again.</summary>
        private void SelectNode()
        {
            _updating = true;
            _tree.SelectedNode = _data == null ? null : FindNode(_tree.Nodes, _data.SelectedElement);
            _updating = false;
            UpdateButtons();
        }

        private void UpdateButtons()
        {
            object selected = _data == null ? null : _data.SelectedElement;
            _newComponentButton.Enabled = _data != null;
            _newPositionButton.Enabled = _data != null;
            _deleteButton.Enabled = selected is StructureComponent || selected is StructurePosition;
        }

        private void Data_SelectedElementChanged(object sender, EventArgs e)
        {
            SelectNode();
        }

        private void Data_StructureChanged(object sender, EventArgs e)
        {
            RebuildTree();
        }

        private void Tree_AfterSelect(object sender, TreeViewEventArgs e)
        {
            if (_updating || _data == null || e.Node == null) return;
            // Not the user's choice: put the tree back to the data's selection.
            if (_tree.GettingFocus)
            {
                SelectNode();
                return;
            }
            _data.SelectedElement = (DataElement)e.Node.Tag;
        }

        private void NewComponent_Click(object sender, EventArgs e)
        {
            _data.AddElement(_data.NewComponent());
        }

        private void NewPosition_Click(object sender, EventArgs e)
        {
            _data.AddElement(_data.NewPosition());
        }

        private void Delete_Click(object sender, EventArgs e)
        {
            var element = _data.SelectedElement as StructureElement;
            if (element == null) return;
            if (MessageBox.Show(this, "\"" + element.Text + "\" löschen?", Text, MessageBoxButtons.YesNo,
                                MessageBoxIcon.Question) == DialogResult.Yes)
                _data.RemoveElement(element);
        }

        /// <summary>
        /// A tree without a selected node selects its top node itself when it gets the focus (Mono
        /// does so already while the main window loads); GettingFocus tells such a selection.
        /// </summary>
        private class FocusTree : TreeView
        {
            public bool GettingFocus { get; private set; }

            protected override void OnGotFocus(EventArgs e)
            {
                GettingFocus = true;
                try { base.OnGotFocus(e); }
                finally { GettingFocus = false; }
            }
        }
    }
}
