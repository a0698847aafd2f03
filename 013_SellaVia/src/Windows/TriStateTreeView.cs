using System.Drawing;
using System.Windows.Forms;

namespace SellaVia.Windows
{
    /// <summary>Check state of a TriStateTreeView node; the value is the node's StateImageIndex.</summary>
    public enum CheckBoxState
    {
        Unchecked = 0,
        Checked = 1,
        /// <summary>Some but not all children are checked.</summary>
        Mixed = 2
    }

    /// <summary>
    /// Tree view whose nodes carry a three-state check box, shown through StateImageList. A click
    /// on a node's box checks or unchecks the node with all its children; each parent then shows
    /// Checked, Unchecked or Mixed after its children.
    /// </summary>
    public class TriStateTreeView : TreeView
    {
        private const int StateImageWidth = 16;

        public TriStateTreeView()
        {
            var images = new ImageList { ImageSize = new Size(StateImageWidth, StateImageWidth), ColorDepth = ColorDepth.Depth32Bit };
            images.Images.Add(DrawBox(ButtonState.Normal, false));
            images.Images.Add(DrawBox(ButtonState.Checked, false));
            images.Images.Add(DrawBox(ButtonState.Checked, true));
            StateImageList = images;
        }

        /// <summary>Adds a new T with text and image to nodes, in the given state, and returns it.</summary>
        public T AddTreeNode<T>(TreeNodeCollection nodes, string text, int imageIndex, CheckBoxState state) where T : TreeNode, new()
        {
            var node = new T { Text = text, ImageIndex = imageIndex, SelectedImageIndex = imageIndex };
            nodes.Add(node);
            SetTreeNodeAndChildrenState(node, state);
            return node;
        }

        /// <summary>Sets node and all nodes below it to state, then updates the parents.</summary>
        public void SetTreeNodeAndChildrenState(TreeNode node, CheckBoxState state)
        {
            SetSubtree(node, state);
            for (TreeNode parent = node.Parent; parent != null; parent = parent.Parent)
                parent.StateImageIndex = (int)StateOfChildren(parent);
        }

        /// <summary>The state of node (Unchecked for a node without one).</summary>
        public CheckBoxState GetTreeNodeState(TreeNode node)
        {
            return node.StateImageIndex > 0 ? (CheckBoxState)node.StateImageIndex : CheckBoxState.Unchecked;
        }

        protected override void OnNodeMouseClick(TreeNodeMouseClickEventArgs e)
        {
            base.OnNodeMouseClick(e);
            if (e.Button == MouseButtons.Left && IsOnStateImage(e.Node, e.Location))
            {
                CheckBoxState state = GetTreeNodeState(e.Node) == CheckBoxState.Checked ? CheckBoxState.Unchecked : CheckBoxState.Checked;
                SetTreeNodeAndChildrenState(e.Node, state);
            }
        }

        /// <summary>
        /// The state image lies left of the node's image, which lies left of its text (Bounds).
        /// HitTest names it on .NET; Mono reports no StateImage, so the place is also reckoned.
        /// </summary>
        private bool IsOnStateImage(TreeNode node, Point location)
        {
            if (HitTest(location).Location == TreeViewHitTestLocations.StateImage) return true;
            int right = node.Bounds.Left - (ImageList != null ? ImageList.ImageSize.Width + 3 : 0);
            return location.X < right && location.X >= right - StateImageWidth - 3;
        }

        private static void SetSubtree(TreeNode node, CheckBoxState state)
        {
            node.StateImageIndex = (int)state;
            foreach (TreeNode child in node.Nodes)
                SetSubtree(child, state);
        }

        private CheckBoxState StateOfChildren(TreeNode parent)
        {
            bool anyChecked = false, anyUnchecked = false;
            foreach (TreeNode child in parent.Nodes)
            {
                CheckBoxState state = GetTreeNodeState(child);
                if (state == CheckBoxState.Mixed) return CheckBoxState.Mixed;
                if (state == CheckBoxState.Checked) anyChecked = true; else anyUnchecked = true;
            }
            if (anyChecked && anyUnchecked) return CheckBoxState.Mixed;
            return anyChecked ? CheckBoxState.Checked : CheckBoxState.Unchecked;
        }

        /// <summary>A check box glyph drawn in code: plain, checked or mixed.</summary>
        private static Bitmap DrawBox(ButtonState state, bool mixed)
        {
            var bitmap = new Bitmap(StateImageWidth, StateImageWidth);
            using (Graphics g = Graphics.FromImage(bitmap))
            {
                if (mixed)
                    ControlPaint.DrawMixedCheckBox(g, 1, 1, 13, 13, state);
                else
                    ControlPaint.DrawCheckBox(g, 1, 1, 13, 13, state);
            }
            return bitmap;
        }
    }
}
