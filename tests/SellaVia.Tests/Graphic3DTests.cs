/*
 * Checks two parts of the 3D graphics code. The first test docks the adapter's graphic window into
 * a host panel and checks that its Load ran. It then clicks the window's min/max control twice
 * through reflection and checks the layout events it raises. The second test checks that the
 * shared scene raises BoundingBoxChanged for a '|'-merged property name but not for the single
 * name "UnitJoint.Width". Both tests use instances obtained through GetInstance rather than fresh
 * objects.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using BELNONIA.Graphic3D;
using NUnit.Framework;
using SellaVia.Windows;
using SellaVia.Windows.Contracts;

namespace SellaVia.Tests
{
    public class Graphic3DTests
    {
        private static IEnumerable<Control> AllControls(Control parent)
        {
            foreach (Control c in parent.Controls)
            {
                yield return c;
                foreach (Control child in AllControls(c)) yield return child;
            }
        }

        [Test]
        public void The3DWindowOpensInTheGeometryPaneAndTogglesItsLayout()
        {
            Form window = GraphicAdapter3D.GetInstance().GraphicWindow;
            Assert.That(window, Is.InstanceOf<IDockingMinMax>());
            var pane = (IDockingMinMax)window;

            using (var host = new Form { ClientSize = new Size(500, 400), ShowInTaskbar = false })
            {
                var panel = new Panel { Dock = DockStyle.Fill };
                host.Controls.Add(panel);
                // The host and window are shown, and DoEvents processes queued window messages,
                // before the asserts read Visible and Parent.
                host.Show();
                pane.DockInControl(panel);
                window.Show();
                Application.DoEvents();
                Assert.That(window.Visible && !window.IsDisposed && window.Parent == panel && pane.DockControl == panel);
                // Membership in the view list is what shows that the window's Load handler ran.
                Assert.That(ViewDXList.GetInstance().List, Does.Contain(window), "Load ran through");

                var states = new List<DockingEvent>();
                pane.DockChanging += (s, e) => states.Add(e.Docking);
                DockMinMaxControl button = AllControls(window).OfType<DockMinMaxControl>().Single();
                // OnClick is protected on Control, so it is reached through reflection with
                // Instance | NonPublic; invoking it raises Click on the button without a mouse
                // event.
                MethodInfo onClick = typeof(Control).GetMethod("OnClick", BindingFlags.Instance | BindingFlags.NonPublic);
                onClick.Invoke(button, new object[] { EventArgs.Empty });
                onClick.Invoke(button, new object[] { EventArgs.Empty });
                // Two clicks give LayoutNormal and then LayoutMaximized, in that order, and the
                // button reports the last one as its DockState.
                Assert.That(states, Is.EqualTo(new[] { DockingEvent.LayoutNormal, DockingEvent.LayoutMaximized }));
                Assert.That(button.DockState, Is.EqualTo(DockingEvent.LayoutMaximized));
            }
        }

        [Test]
        public void TheSceneIsRefittedWhenAnyNameOfAMergedNotificationConcernsTheGeometry()
        {
            DXGraphicObjects scene = DXGraphicObjects.GetInstance();
            int refits = 0;
            EventHandler count = (s, e) => refits++;
            scene.BoundingBoxChanged += count;
            try
            {
                scene.ModelPropertyChanged(null, new PropertyChangedEventArgs("UnitJoint.Width"));
                Assert.That(refits, Is.EqualTo(0));
                // The merged notification joins two names with '|' and leads to exactly one refit,
                // while the single name alone led to none.
                scene.ModelPropertyChanged(null, new PropertyChangedEventArgs("UnitJoint.Width|Component.Width"));
                Assert.That(refits, Is.EqualTo(1));
            }
            finally
            {
                // The scene is obtained through GetInstance, so the counting handler is removed in
                // finally and does not keep counting after this test ends, even if an assert
                // fails.
                scene.BoundingBoxChanged -= count;
            }
        }
    }
}
