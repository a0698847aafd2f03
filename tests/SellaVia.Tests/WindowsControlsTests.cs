/*
 * Checks a numeric text box that filters key presses according to its ValueType and keeps Value in
 * step with Text. It also checks a tri-state tree view whose parent shows Mixed when its children
 * differ and whose check state passes down to the children.
 */
using System.Globalization;
using System.Windows.Forms;
using NUnit.Framework;
using SellaVia.Windows;

namespace SellaVia.Tests
{
    public class WindowsControlsTests
    {
        /// <summary>Types a key at the end of the box as the user would: refused keys leave the text.</summary>
        private class TypingNumEdit : NumEditNL
        {
            /// <summary>
            /// Puts the caret at the end, runs the control's own key filter, and appends the
            /// character only if the filter did not mark it handled; the return value says whether
            /// the key was accepted.
            /// </summary>
            public bool Type(char key)
            {
                SelectionStart = TextLength;
                var e = new KeyPressEventArgs(key);
                OnKeyPress(e);
                if (!e.Handled) AppendText(key.ToString());
                return !e.Handled;
            }
        }

        [Test]
        public void NumEditRefusesLettersAndForbiddenSignsAndKeepsValueWithText()
        {
            // With positiv, a letter and '-' are refused while digits are accepted, and "42" gives
            // Value 42, also readable as an int through GetValue.
            var box = new TypingNumEdit { ValueType = NumEditNL.EditType.positiv };
            box.Value = 2.5;
            Assert.That(box.Text, Is.EqualTo(2.5.ToString(CultureInfo.CurrentCulture)));

            box.Text = "";
            Assert.That(box.Type('x'), Is.False);
            Assert.That(box.Type('-'), Is.False);
            Assert.That(box.Type('4'), Is.True);
            Assert.That(box.Type('2'), Is.True);
            Assert.That(box.Text, Is.EqualTo("42"));
            Assert.That(box.Value, Is.EqualTo(42));
            Assert.That(box.GetValue<int>(), Is.EqualTo(42));

            var count = new TypingNumEdit { ValueType = NumEditNL.EditType.Count };
            // The decimal separator depends on the current culture, so it is looked up there;
            // Count refuses it.
            Assert.That(count.Type(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator[0]), Is.False);

            var integer = new TypingNumEdit { ValueType = NumEditNL.EditType.integer };
            // integer accepts a leading minus, giving -3, and after Clear empties the text, Value
            // reads 0.
            Assert.That(integer.Type('-') && integer.Type('3'), Is.True);
            Assert.That(integer.Value, Is.EqualTo(-3));

            integer.Clear();
            Assert.That(integer.Value, Is.EqualTo(0));

            var text = new TypingNumEdit { ValueType = NumEditNL.EditType.real };
            // With real, the filter accepts 'P' followed by a digit.
            Assert.That(text.Type('P') && text.Type('1'), Is.True);
        }

        [Test]
        public void TriStateTreeViewMixesParentsAndChecksChildren()
        {
            var tree = new TriStateTreeView();
            TreeNode parent = tree.AddTreeNode<TreeNode>(tree.Nodes, "Positions", 0, CheckBoxState.Unchecked);
            TreeNode first = tree.AddTreeNode<TreeNode>(parent.Nodes, "Pos 1", 2, CheckBoxState.Unchecked);
            TreeNode second = tree.AddTreeNode<TreeNode>(parent.Nodes, "Pos 2", 2, CheckBoxState.Unchecked);

            // Checking one child makes the parent Mixed, and checking the parent checks both
            // children. Unchecking both children returns the parent to Unchecked, so the parent's
            // state is worked out again from its children after each change.
            tree.SetTreeNodeAndChildrenState(first, CheckBoxState.Checked);
            Assert.That(tree.GetTreeNodeState(parent), Is.EqualTo(CheckBoxState.Mixed));

            tree.SetTreeNodeAndChildrenState(parent, CheckBoxState.Checked);
            Assert.That(tree.GetTreeNodeState(first), Is.EqualTo(CheckBoxState.Checked));
            Assert.That(tree.GetTreeNodeState(second), Is.EqualTo(CheckBoxState.Checked));

            tree.SetTreeNodeAndChildrenState(second, CheckBoxState.Unchecked);
            tree.SetTreeNodeAndChildrenState(first, CheckBoxState.Unchecked);
            Assert.That(tree.GetTreeNodeState(parent), Is.EqualTo(CheckBoxState.Unchecked));
        }
    }
}
