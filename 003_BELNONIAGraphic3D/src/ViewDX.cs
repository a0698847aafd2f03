/*
 * Hosts a Direct3D scene in a dockable form and turns toolbar clicks, keys and the mouse wheel
 * into camera moves on that scene. On load the form hides every tool strip, runs Init3D and adds
 * itself to the shared ViewDXList; on closing it removes itself again. Init3D binds the shared
 * Direct3DBase instance to panel1, builds a DXGeoScene over panel3D and the shared
 * DXGraphicObjects, and subscribes to background-colour, camera and device-reset events. Most
 * handlers use _DXGraphic without a null check, so they rely on Init3D having run first. The
 * docking part toggles between normal and maximized layout and reports each change through
 * DockChanging.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

using SellaVia;
using SellaVia.ControlExt;
using SellaVia.Foundation;
using SellaVia.DirectX;
using SellaVia.Windows;
using SellaVia.Windows.Contracts;
using SellaVia.Measurement;

using static SellaVia.DirectX.Camera;
using View = SellaVia.DirectX.Camera.View;
using BELNONIA.Graphic3D.Ressources;

namespace BELNONIA.Graphic3D
{
    /// <summary>
    /// Implements IDockingMinMax so a host can dock the form into a control and react when the user
    /// asks for a normal or a maximized layout.
    /// </summary>
    public class ViewDX : System.Windows.Forms.Form, SellaVia.Windows.Contracts.IDockingMinMax
    {
        private IContainer components = null;
        /// <summary>
        /// Every ViewDX gets the same Direct3DBase from GetInstance, so the device, the background
        /// colour and their events are shared across views; each subscription made to it must be
        /// undone in Dispose.
        /// </summary>
        private Direct3DBase m_oD3D = Direct3DBase.GetInstance();

        private KeysToolStripContainer toolStripContainer1;
        private Panel panel1;
        private ToolStrip CameratoolStrip;
        private ToolStripLabel toolStripLabel1;
        private ToolStripButton tsbViewTop;
        private ToolStripButton tsbViewBottom;
        private ToolStripButton tsbViewLeft;
        private ToolStripButton tsbViewRight;
        private ToolStripButton tsbViewFront;
        private ToolStripButton tsbViewBack;
        private ToolStripSeparator toolStripSeparator1;
        private ToolStripButton tsbViewSW;
        private ToolStripButton tsbViewSE;
        private ToolStripButton tsbViewNE;
        private ToolStripButton tsbViewNW;
        private ToolStrip ModeltoolStrip;
        private ToolStripLabel toolStripLabel2;
        private ToolStripButton tsbModelTop;
        private ToolStripButton tsbModelBottom;
        private ToolStripButton tsbModelLeft;
        private ToolStripButton tsbModelRight;
        private ToolStripButton tsbModelFront;
        private ToolStripButton tsbModelBack;
        private ToolStripSeparator toolStripSeparator2;
        private ToolStripButton tsbModelSW;
        private ToolStripButton tsbModelSE;
        private ToolStripButton tsbModelNE;
        private ToolStripButton tsbModelNW;
        private ToolStrip toolStrip8;
        private ToolStripButton tsbMoveX;
        private ToolStripButton tsbMoveXMinus;
        private ToolStripSeparator toolStripSeparator5;
        private ToolStripButton tsbMoveY;
        private ToolStripSeparator toolStripSeparator6;
        private ToolStripButton tsbMoveYMinus;
        private ToolStripSeparator toolStripSeparator7;
        private ToolStripButton tsbMoveZ;
        private ToolStripButton tsbMoveZMinus;
        private ToolStripSeparator toolStripSeparator8;
        private ToolStripButton tsbDriveX;
        private ToolStripButton tsbDriveXMinus;
        private ToolStripSeparator toolStripSeparator9;
        private ToolStripButton tsbDriveY;
        private ToolStripButton tsbDriveYMinus;
        private ToolStripSeparator toolStripSeparator10;
        private ToolStripButton tsbDriveZ;
        private ToolStripButton tsbDriveZMinus;
        private ToolStrip ToolsToolStrip;
        private ToolStripButton RotationLockToolStripButton;
        private DockMinMaxControl dockMinMaxControl1;
        internal Panel panel2;
        protected Label HeaderLabel;
        private Panel panel3D;
        
        public ViewDX()
        {
            // Only builds the controls; the 3-D setup happens later in ViewDX_Load, so _DXGraphic
            // is still null right after construction.
            InitializeComponent();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                // The shared instance holds a reference to each handler, so without this it would
                // keep a disposed form reachable and keep calling into it.
                m_oD3D.BackroundColorChanged -= new EventHandler(m_oD3D_BackroundColorChanged);
                // The device can be null if Init3D never ran, hence the check before the reset
                // handler is detached.
                if (m_oD3D.D3DDevice != null) m_oD3D.D3DDevice.DeviceReset -= new EventHandler(D3DDevice_DeviceReset);
            }
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// ApplyResources supplies layout, text and images from the form's resources. The buttons
        /// of each strip share one Click handler that tells them apart by sender. KeyPreview is set
        /// so the form's KeyDown sees keys before the focused child does. The strips go into the
        /// right and top panels of the container.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(ViewDX));
            this.toolStripContainer1 = new KeysToolStripContainer();
            this.panel1 = new Panel();
            this.panel3D = new Panel();
            this.panel2 = new Panel();
            this.HeaderLabel = new Label();
            this.dockMinMaxControl1 = new DockMinMaxControl();
            this.toolStrip8 = new ToolStrip();
            this.tsbMoveX = new ToolStripButton();
            this.tsbMoveXMinus = new ToolStripButton();
            this.toolStripSeparator5 = new ToolStripSeparator();
            this.tsbMoveY = new ToolStripButton();
            this.toolStripSeparator6 = new ToolStripSeparator();
            this.tsbMoveYMinus = new ToolStripButton();
            this.toolStripSeparator7 = new ToolStripSeparator();
            this.tsbMoveZ = new ToolStripButton();
            this.tsbMoveZMinus = new ToolStripButton();
            this.toolStripSeparator8 = new ToolStripSeparator();
            this.tsbDriveX = new ToolStripButton();
            this.tsbDriveXMinus = new ToolStripButton();
            this.toolStripSeparator9 = new ToolStripSeparator();
            this.tsbDriveY = new ToolStripButton();
            this.tsbDriveYMinus = new ToolStripButton();
            this.toolStripSeparator10 = new ToolStripSeparator();
            this.tsbDriveZ = new ToolStripButton();
            this.tsbDriveZMinus = new ToolStripButton();
            this.ModeltoolStrip = new ToolStrip();
            this.toolStripLabel2 = new ToolStripLabel();
            this.tsbModelTop = new ToolStripButton();
            this.tsbModelBottom = new ToolStripButton();
            this.tsbModelLeft = new ToolStripButton();
            this.tsbModelRight = new ToolStripButton();
            this.tsbModelFront = new ToolStripButton();
            this.tsbModelBack = new ToolStripButton();
            this.toolStripSeparator2 = new ToolStripSeparator();
            this.tsbModelSW = new ToolStripButton();
            this.tsbModelSE = new ToolStripButton();
            this.tsbModelNE = new ToolStripButton();
            this.tsbModelNW = new ToolStripButton();
            this.ToolsToolStrip = new ToolStrip();
            this.RotationLockToolStripButton = new ToolStripButton();
            this.CameratoolStrip = new ToolStrip();
            this.toolStripLabel1 = new ToolStripLabel();
            this.tsbViewTop = new ToolStripButton();
            this.tsbViewBottom = new ToolStripButton();
            this.tsbViewLeft = new ToolStripButton();
            this.tsbViewRight = new ToolStripButton();
            this.tsbViewFront = new ToolStripButton();
            this.tsbViewBack = new ToolStripButton();
            this.toolStripSeparator1 = new ToolStripSeparator();
            this.tsbViewSW = new ToolStripButton();
            this.tsbViewSE = new ToolStripButton();
            this.tsbViewNE = new ToolStripButton();
            this.tsbViewNW = new ToolStripButton();
            this.toolStripContainer1.ContentPanel.SuspendLayout();
            this.toolStripContainer1.RightToolStripPanel.SuspendLayout();
            this.toolStripContainer1.TopToolStripPanel.SuspendLayout();
            this.toolStripContainer1.SuspendLayout();
            this.panel1.SuspendLayout();
            this.panel2.SuspendLayout();
            this.toolStrip8.SuspendLayout();
            this.ModeltoolStrip.SuspendLayout();
            this.ToolsToolStrip.SuspendLayout();
            this.CameratoolStrip.SuspendLayout();
            this.SuspendLayout();
            // 
            // toolStripContainer1
            // 
            this.toolStripContainer1.ContentPanel.Controls.Add(this.panel1);
            resources.ApplyResources(this.toolStripContainer1.ContentPanel, "toolStripContainer1.ContentPanel");
            resources.ApplyResources(this.toolStripContainer1, "toolStripContainer1");
            this.toolStripContainer1.LeftToolStripPanelVisible = false;
            this.toolStripContainer1.Name = "toolStripContainer1";
            this.toolStripContainer1.RightToolStripPanel.Controls.Add(this.ModeltoolStrip);
            this.toolStripContainer1.RightToolStripPanel.Controls.Add(this.toolStrip8);
            this.toolStripContainer1.TopToolStripPanel.Controls.Add(this.CameratoolStrip);
            this.toolStripContainer1.TopToolStripPanel.Controls.Add(this.ToolsToolStrip);
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.panel3D);
            this.panel1.Controls.Add(this.panel2);
            resources.ApplyResources(this.panel1, "panel1");
            this.panel1.Name = "panel1";
            // 
            // panel3D
            // 
            this.panel3D.BorderStyle = BorderStyle.Fixed3D;
            resources.ApplyResources(this.panel3D, "panel3D");
            this.panel3D.Name = "panel3D";
            this.panel3D.Paint += new PaintEventHandler(this.panel1_Paint);
            this.panel3D.MouseMove += new MouseEventHandler(this.panel1_MouseMove);
            this.panel3D.MouseClick += new MouseEventHandler(this.panel1_MouseClick);
            this.panel3D.MouseEnter += new EventHandler(this.panel3D_MouseEnter);
            // 
            // panel2
            // 
            this.panel2.BackColor = SystemColors.ActiveCaption;
            this.panel2.BorderStyle = BorderStyle.FixedSingle;
            this.panel2.Controls.Add(this.HeaderLabel);
            this.panel2.Controls.Add(this.dockMinMaxControl1);
            resources.ApplyResources(this.panel2, "panel2");
            this.panel2.Name = "panel2";
            this.panel2.MouseDoubleClick += new MouseEventHandler(this.panel2_MouseDoubleClick);
            // 
            // HeaderLabel
            // 
            resources.ApplyResources(this.HeaderLabel, "HeaderLabel");
            this.HeaderLabel.ForeColor = Color.White;
            this.HeaderLabel.Name = "HeaderLabel";
            this.HeaderLabel.MouseDoubleClick += new MouseEventHandler(this.panel2_MouseDoubleClick);
            // 
            // dockMinMaxControl1
            // 
            resources.ApplyResources(this.dockMinMaxControl1, "dockMinMaxControl1");
            this.dockMinMaxControl1.BackColor = Color.Transparent;
            this.dockMinMaxControl1.DockState = SellaVia.Windows.Contracts.DockingEvent.LayoutMaximized;
            this.dockMinMaxControl1.Name = "dockMinMaxControl1";
            this.dockMinMaxControl1.Click += new EventHandler(this.dockMinMaxControl1_Click);
            // 
            // toolStrip8
            // 
            resources.ApplyResources(this.toolStrip8, "toolStrip8");
            this.toolStrip8.Items.AddRange(new ToolStripItem[] {
                this.tsbMoveX,
                this.tsbMoveXMinus,
                this.toolStripSeparator5,
                this.tsbMoveY,
                this.toolStripSeparator6,
                this.tsbMoveYMinus,
                this.toolStripSeparator7,
                this.tsbMoveZ,
                this.tsbMoveZMinus,
                this.toolStripSeparator8,
                this.tsbDriveX,
                this.tsbDriveXMinus,
                this.toolStripSeparator9,
                this.tsbDriveY,
                this.tsbDriveYMinus,
                this.toolStripSeparator10,
                this.tsbDriveZ,
                this.tsbDriveZMinus});
            this.toolStrip8.Name = "toolStrip8";
            // 
            // tsbMoveX
            // 
            this.tsbMoveX.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbMoveX, "tsbMoveX");
            this.tsbMoveX.Name = "tsbMoveX";
            this.tsbMoveX.Click += new EventHandler(this.tsbMoveX_Click);
            // 
            // tsbMoveXMinus
            // 
            this.tsbMoveXMinus.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbMoveXMinus, "tsbMoveXMinus");
            this.tsbMoveXMinus.Name = "tsbMoveXMinus";
            this.tsbMoveXMinus.Click += new EventHandler(this.tsbMoveX_Click);
            // 
            // toolStripSeparator5
            // 
            this.toolStripSeparator5.Name = "toolStripSeparator5";
            resources.ApplyResources(this.toolStripSeparator5, "toolStripSeparator5");
            // 
            // tsbMoveY
            // 
            this.tsbMoveY.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbMoveY, "tsbMoveY");
            this.tsbMoveY.Name = "tsbMoveY";
            this.tsbMoveY.Click += new EventHandler(this.tsbMoveX_Click);
            // 
            // toolStripSeparator6
            // 
            this.toolStripSeparator6.Name = "toolStripSeparator6";
            resources.ApplyResources(this.toolStripSeparator6, "toolStripSeparator6");
            // 
            // tsbMoveYMinus
            // 
            this.tsbMoveYMinus.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbMoveYMinus, "tsbMoveYMinus");
            this.tsbMoveYMinus.Name = "tsbMoveYMinus";
            this.tsbMoveYMinus.Click += new EventHandler(this.tsbMoveX_Click);
            // 
            // toolStripSeparator7
            // 
            this.toolStripSeparator7.Name = "toolStripSeparator7";
            resources.ApplyResources(this.toolStripSeparator7, "toolStripSeparator7");
            // 
            // tsbMoveZ
            // 
            this.tsbMoveZ.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbMoveZ, "tsbMoveZ");
            this.tsbMoveZ.Name = "tsbMoveZ";
            this.tsbMoveZ.Click += new EventHandler(this.tsbMoveX_Click);
            // 
            // tsbMoveZMinus
            // 
            this.tsbMoveZMinus.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbMoveZMinus, "tsbMoveZMinus");
            this.tsbMoveZMinus.Name = "tsbMoveZMinus";
            this.tsbMoveZMinus.Click += new EventHandler(this.tsbMoveX_Click);
            // 
            // toolStripSeparator8
            // 
            this.toolStripSeparator8.Name = "toolStripSeparator8";
            resources.ApplyResources(this.toolStripSeparator8, "toolStripSeparator8");
            // 
            // tsbDriveX
            // 
            this.tsbDriveX.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbDriveX, "tsbDriveX");
            this.tsbDriveX.Name = "tsbDriveX";
            this.tsbDriveX.Click += new EventHandler(this.tsbDriveX_Click);
            // 
            // tsbDriveXMinus
            // 
            this.tsbDriveXMinus.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbDriveXMinus, "tsbDriveXMinus");
            this.tsbDriveXMinus.Name = "tsbDriveXMinus";
            this.tsbDriveXMinus.Click += new EventHandler(this.tsbDriveX_Click);
            // 
            // toolStripSeparator9
            // 
            this.toolStripSeparator9.Name = "toolStripSeparator9";
            resources.ApplyResources(this.toolStripSeparator9, "toolStripSeparator9");
            // 
            // tsbDriveY
            // 
            this.tsbDriveY.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbDriveY, "tsbDriveY");
            this.tsbDriveY.Name = "tsbDriveY";
            this.tsbDriveY.Click += new EventHandler(this.tsbDriveX_Click);
            // 
            // tsbDriveYMinus
            // 
            this.tsbDriveYMinus.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbDriveYMinus, "tsbDriveYMinus");
            this.tsbDriveYMinus.Name = "tsbDriveYMinus";
            this.tsbDriveYMinus.Click += new EventHandler(this.tsbDriveX_Click);
            // 
            // toolStripSeparator10
            // 
            this.toolStripSeparator10.Name = "toolStripSeparator10";
            resources.ApplyResources(this.toolStripSeparator10, "toolStripSeparator10");
            // 
            // tsbDriveZ
            // 
            this.tsbDriveZ.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbDriveZ, "tsbDriveZ");
            this.tsbDriveZ.Name = "tsbDriveZ";
            this.tsbDriveZ.Click += new EventHandler(this.tsbDriveX_Click);
            // 
            // tsbDriveZMinus
            // 
            this.tsbDriveZMinus.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbDriveZMinus, "tsbDriveZMinus");
            this.tsbDriveZMinus.Name = "tsbDriveZMinus";
            this.tsbDriveZMinus.Click += new EventHandler(this.tsbDriveX_Click);
            // 
            // ModeltoolStrip
            // 
            resources.ApplyResources(this.ModeltoolStrip, "ModeltoolStrip");
            this.ModeltoolStrip.Items.AddRange(new ToolStripItem[] {
                this.toolStripLabel2,
                this.tsbModelTop,
                this.tsbModelBottom,
                this.tsbModelLeft,
                this.tsbModelRight,
                this.tsbModelFront,
                this.tsbModelBack,
                this.toolStripSeparator2,
                this.tsbModelSW,
                this.tsbModelSE,
                this.tsbModelNE,
                this.tsbModelNW});
            this.ModeltoolStrip.Name = "ModeltoolStrip";
            // 
            // toolStripLabel2
            // 
            this.toolStripLabel2.Name = "toolStripLabel2";
            resources.ApplyResources(this.toolStripLabel2, "toolStripLabel2");
            // 
            // tsbModelTop
            // 
            this.tsbModelTop.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbModelTop, "tsbModelTop");
            this.tsbModelTop.Name = "tsbModelTop";
            this.tsbModelTop.Click += new EventHandler(this.tsbModelTop_Click);
            // 
            // tsbModelBottom
            // 
            this.tsbModelBottom.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbModelBottom, "tsbModelBottom");
            this.tsbModelBottom.Name = "tsbModelBottom";
            this.tsbModelBottom.Click += new EventHandler(this.tsbModelTop_Click);
            // 
            // tsbModelLeft
            // 
            this.tsbModelLeft.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbModelLeft, "tsbModelLeft");
            this.tsbModelLeft.Name = "tsbModelLeft";
            this.tsbModelLeft.Click += new EventHandler(this.tsbModelTop_Click);
            // 
            // tsbModelRight
            // 
            this.tsbModelRight.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbModelRight, "tsbModelRight");
            this.tsbModelRight.Name = "tsbModelRight";
            this.tsbModelRight.Click += new EventHandler(this.tsbModelTop_Click);
            // 
            // tsbModelFront
            // 
            this.tsbModelFront.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbModelFront, "tsbModelFront");
            this.tsbModelFront.Name = "tsbModelFront";
            this.tsbModelFront.Click += new EventHandler(this.tsbModelTop_Click);
            // 
            // tsbModelBack
            // 
            this.tsbModelBack.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbModelBack, "tsbModelBack");
            this.tsbModelBack.Name = "tsbModelBack";
            this.tsbModelBack.Click += new EventHandler(this.tsbModelTop_Click);
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            resources.ApplyResources(this.toolStripSeparator2, "toolStripSeparator2");
            // 
            // tsbModelSW
            // 
            this.tsbModelSW.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbModelSW, "tsbModelSW");
            this.tsbModelSW.Name = "tsbModelSW";
            this.tsbModelSW.Click += new EventHandler(this.tsbModelTop_Click);
            // 
            // tsbModelSE
            // 
            this.tsbModelSE.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbModelSE, "tsbModelSE");
            this.tsbModelSE.Name = "tsbModelSE";
            this.tsbModelSE.Click += new EventHandler(this.tsbModelTop_Click);
            // 
            // tsbModelNE
            // 
            this.tsbModelNE.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbModelNE, "tsbModelNE");
            this.tsbModelNE.Name = "tsbModelNE";
            this.tsbModelNE.Click += new EventHandler(this.tsbModelTop_Click);
            // 
            // tsbModelNW
            // 
            this.tsbModelNW.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbModelNW, "tsbModelNW");
            this.tsbModelNW.Name = "tsbModelNW";
            this.tsbModelNW.Click += new EventHandler(this.tsbModelTop_Click);
            // 
            // ToolsToolStrip
            // 
            resources.ApplyResources(this.ToolsToolStrip, "ToolsToolStrip");
            this.ToolsToolStrip.Items.AddRange(new ToolStripItem[] {
                this.RotationLockToolStripButton});
            this.ToolsToolStrip.Name = "ToolsToolStrip";
            // 
            // RotationLockToolStripButton
            // 
            this.RotationLockToolStripButton.CheckOnClick = true;
            this.RotationLockToolStripButton.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.RotationLockToolStripButton, "RotationLockToolStripButton");
            this.RotationLockToolStripButton.Name = "RotationLockToolStripButton";
            this.RotationLockToolStripButton.Click += new EventHandler(this.RotationLockToolStripButton_Click);
            // 
            // CameratoolStrip
            // 
            resources.ApplyResources(this.CameratoolStrip, "CameratoolStrip");
            this.CameratoolStrip.Items.AddRange(new ToolStripItem[] {
                this.toolStripLabel1,
                this.tsbViewTop,
                this.tsbViewBottom,
                this.tsbViewLeft,
                this.tsbViewRight,
                this.tsbViewFront,
                this.tsbViewBack,
                this.toolStripSeparator1,
                this.tsbViewSW,
                this.tsbViewSE,
                this.tsbViewNE,
                this.tsbViewNW});
            this.CameratoolStrip.Name = "CameratoolStrip";
            // 
            // toolStripLabel1
            // 
            this.toolStripLabel1.Name = "toolStripLabel1";
            resources.ApplyResources(this.toolStripLabel1, "toolStripLabel1");
            // 
            // tsbViewTop
            // 
            this.tsbViewTop.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbViewTop, "tsbViewTop");
            this.tsbViewTop.Name = "tsbViewTop";
            this.tsbViewTop.Click += new EventHandler(this.tsbViewTop_Click);
            // 
            // tsbViewBottom
            // 
            this.tsbViewBottom.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbViewBottom, "tsbViewBottom");
            this.tsbViewBottom.Name = "tsbViewBottom";
            this.tsbViewBottom.Click += new EventHandler(this.tsbViewTop_Click);
            // 
            // tsbViewLeft
            // 
            this.tsbViewLeft.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbViewLeft, "tsbViewLeft");
            this.tsbViewLeft.Name = "tsbViewLeft";
            this.tsbViewLeft.Click += new EventHandler(this.tsbViewTop_Click);
            // 
            // tsbViewRight
            // 
            this.tsbViewRight.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbViewRight, "tsbViewRight");
            this.tsbViewRight.Name = "tsbViewRight";
            this.tsbViewRight.Click += new EventHandler(this.tsbViewTop_Click);
            // 
            // tsbViewFront
            // 
            this.tsbViewFront.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbViewFront, "tsbViewFront");
            this.tsbViewFront.Name = "tsbViewFront";
            this.tsbViewFront.Click += new EventHandler(this.tsbViewTop_Click);
            // 
            // tsbViewBack
            // 
            this.tsbViewBack.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbViewBack, "tsbViewBack");
            this.tsbViewBack.Name = "tsbViewBack";
            this.tsbViewBack.Click += new EventHandler(this.tsbViewTop_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            resources.ApplyResources(this.toolStripSeparator1, "toolStripSeparator1");
            // 
            // tsbViewSW
            // 
            this.tsbViewSW.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbViewSW, "tsbViewSW");
            this.tsbViewSW.Name = "tsbViewSW";
            this.tsbViewSW.Click += new EventHandler(this.tsbViewTop_Click);
            // 
            // tsbViewSE
            // 
            this.tsbViewSE.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbViewSE, "tsbViewSE");
            this.tsbViewSE.Name = "tsbViewSE";
            this.tsbViewSE.Click += new EventHandler(this.tsbViewTop_Click);
            // 
            // tsbViewNE
            // 
            this.tsbViewNE.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbViewNE, "tsbViewNE");
            this.tsbViewNE.Name = "tsbViewNE";
            this.tsbViewNE.Click += new EventHandler(this.tsbViewTop_Click);
            // 
            // tsbViewNW
            // 
            this.tsbViewNW.DisplayStyle = ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.tsbViewNW, "tsbViewNW");
            this.tsbViewNW.Name = "tsbViewNW";
            this.tsbViewNW.Click += new EventHandler(this.tsbViewTop_Click);
            // 
            // ViewDX
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = AutoScaleMode.Font;
            this.Controls.Add(this.toolStripContainer1);
            this.KeyPreview = true;
            this.Name = "ViewDX";
            this.Load += new EventHandler(this.ViewDX_Load);
            this.FormClosing += new FormClosingEventHandler(this.ViewDX_FormClosing);
            this.KeyDown += new KeyEventHandler(this.ViewDX_KeyDown);
            this.toolStripContainer1.ContentPanel.ResumeLayout(false);
            this.toolStripContainer1.RightToolStripPanel.ResumeLayout(false);
            this.toolStripContainer1.RightToolStripPanel.PerformLayout();
            this.toolStripContainer1.TopToolStripPanel.ResumeLayout(false);
            this.toolStripContainer1.TopToolStripPanel.PerformLayout();
            this.toolStripContainer1.ResumeLayout(false);
            this.toolStripContainer1.PerformLayout();
            this.panel1.ResumeLayout(false);
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            this.toolStrip8.ResumeLayout(false);
            this.toolStrip8.PerformLayout();
            this.ModeltoolStrip.ResumeLayout(false);
            this.ModeltoolStrip.PerformLayout();
            this.ToolsToolStrip.ResumeLayout(false);
            this.ToolsToolStrip.PerformLayout();
            this.CameratoolStrip.ResumeLayout(false);
            this.CameratoolStrip.PerformLayout();
            this.ResumeLayout(false);
        }

        /// <summary>
        /// Returns null until Init3D has run.
        /// </summary>
        public DXGeoScene DXGraphic
        {
            get
            {
                return _DXGraphic;
            }
        }


        /// <summary>
        /// Walks the whole control tree depth first, so tool strips nested inside containers such
        /// as the tool-strip panels are hidden too, not only direct children.
        /// </summary>
        private void ToolBarNonVisible(Control con)
        {
            foreach (Control ct in con.Controls)
            {
                if (ct is ToolStrip)
                {
                    ct.Visible = false;
                }
                ToolBarNonVisible(ct);
            }
        }
        private void ViewDX_Load(object sender, EventArgs e)
        {
            // All four strips end up invisible here: the camera and model presets, the move and
            // rotate buttons, and the rotation lock. The two Location calls below only fix where
            // the top strips sit if they are shown again.
            ToolBarNonVisible(this);
            CameratoolStrip.Location = new Point(0, 0);
            // Places the tools strip 295 pixels in, to the right of the camera strip on the same
            // top row.
            ToolsToolStrip.Location = new Point(295, 0);

            HeaderLabel.Text = (Belnonia3DGraphic.DPresentation);
            // Must come before anything touches _DXGraphic; the form is added to ViewDXList only
            // afterwards, so code walking that list reaches initialised views.
            Init3D();
            ViewDXList.GetInstance().List.Add(this);
        }

        #region Interface Graphic


        public void Init3D()
        {

            // Direct3D is initialised on panel1, while the scene below renders through panel3D,
            // which sits inside panel1.
            m_oD3D.InitDirect3D(panel1);

            // The mesh objects come from a shared instance, so every view shows the same object
            // collection.
            _HTAMeshObjects = DXGraphicObjects.GetInstance();


            _DXGraphic = new DXGeoScene(_HTAMeshObjects, panel3D);

            // Both the outer panel and the container's content panel take the device background
            // colour, so no margin shows a different colour. The handler subscribed below keeps
            // them in step on later changes.
            panel1.BackColor = m_oD3D.BackgroundColor;
            toolStripContainer1.ContentPanel.BackColor = m_oD3D.BackgroundColor;
            m_oD3D.BackroundColorChanged += new EventHandler(m_oD3D_BackroundColorChanged);
            // D3DDevice_DeviceReset applies the default light again after every device reset.
            _DXGraphic.SetDefaultLight();
            // Every camera change copies the camera's world matrix into the scene and redraws, so
            // the toolbar, key and wheel handlers only need to change the camera.
            _DXGraphic.D3DCamera.CameraChanged += new Camera.CameraChangedHandler(m_oCamera_CameraChanged);

            // Expects InitDirect3D to have left a non-null D3DDevice; otherwise this line throws.
            m_oD3D.D3DDevice.DeviceReset += new EventHandler(D3DDevice_DeviceReset);
        }

        private void m_oD3D_BackroundColorChanged(object sender, EventArgs e)
        {
            panel1.BackColor = m_oD3D.BackgroundColor;
            toolStripContainer1.ContentPanel.BackColor = m_oD3D.BackgroundColor;
        }
        private DXGeoScene _DXGraphic;
        private DXGraphicObjects _HTAMeshObjects;

        /// <summary>
        /// Keeps the scene's world matrix equal to the camera's. The copy must come before Update,
        /// since Update draws with whatever WorldMatrix holds.
        /// </summary>
        private void m_oCamera_CameraChanged(object sender, EventArgs e)
        {
            _DXGraphic.WorldMatrix = _DXGraphic.D3DCamera.WorldMatrix;
            _DXGraphic.Update();
        }

        private void D3DDevice_DeviceReset(object sender, EventArgs e)
        {
            _DXGraphic.SetDefaultLight();
        }
        /// <summary>
        /// Wired to panel3D's Paint, not panel1's. It redraws only once both the device and the
        /// scene exist, so paint messages arriving before Init3D do nothing.
        /// </summary>
        private void panel1_Paint(object sender, PaintEventArgs e)
        {
            if (m_oD3D.D3DDevice != null)
            {
                if (_DXGraphic != null) _DXGraphic.Update();
            }
        }
        /// <summary>
        /// Forwards the wheel to the camera after the base handling. Unlike Paint there is no null
        /// check, so a wheel event before Init3D would throw.
        /// </summary>
        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            _DXGraphic.D3DCamera.MouseWheel(e);
        }

        #endregion
        #region Action on the scene

        /// <summary>
        /// Wired to panel3D's MouseClick. Pulls focus to the form so its key handling applies, and
        /// sets the cursor back to the default arrow whatever it was.
        /// </summary>
        private void panel1_MouseClick(object sender, MouseEventArgs e)
        {

            if (this.CanFocus)
                this.Focus();
            if (this.Cursor == Cursors.Hand)
            {
                this.Cursor = Cursors.Default;
            }
            if (this.Cursor != Cursors.Default)
                this.Cursor = Cursors.Default;
        }


        #endregion
        /// <summary>
        /// Shared by the ten model-preset buttons. The sender decides which View is applied to
        /// ViewObject.Model, and any other sender changes nothing.
        /// </summary>
        private void tsbModelTop_Click(object sender, EventArgs e)
        {
            #region ModelView

            if (sender == tsbModelTop)
                _DXGraphic.D3DCamera.SetViewPosition(ViewObject.Model, View.Top);
            else
                if (sender == tsbModelBottom)
                    _DXGraphic.D3DCamera.SetViewPosition(ViewObject.Model, View.Bottom);
                else
                    if (sender == tsbModelLeft)
                        _DXGraphic.D3DCamera.SetViewPosition(ViewObject.Model, View.Left);
                    else
                        if (sender == tsbModelRight)
                            _DXGraphic.D3DCamera.SetViewPosition(ViewObject.Model, View.Right);
                        else
                            if (sender == tsbModelFront)
                                _DXGraphic.D3DCamera.SetViewPosition(ViewObject.Model, View.Front);
                            else
                                if (sender == tsbModelBack)
                                    _DXGraphic.D3DCamera.SetViewPosition(ViewObject.Model, View.Back);
                                else
                                    if (sender == tsbModelSW)
                                        _DXGraphic.D3DCamera.SetViewPosition(ViewObject.Model, View.SW);
                                    else
                                        if (sender == tsbModelSE)
                                            _DXGraphic.D3DCamera.SetViewPosition(ViewObject.Model, View.SE);
                                        else
                                            if (sender == tsbModelNW)
                                                _DXGraphic.D3DCamera.SetViewPosition(ViewObject.Model, View.NW);
                                            else
                                                if (sender == tsbModelNE)
                                                    _DXGraphic.D3DCamera.SetViewPosition(ViewObject.Model, View.NE);
            #endregion
        }

        /// <summary>
        /// Shared by the six move buttons; each moves the camera 100 units along one axis. For
        /// example, tsbMoveYMinus calls Translation(0, -100, 0).
        /// </summary>
        private void tsbMoveX_Click(object sender, EventArgs e)
        {
            float dist = 100f;
            if (sender == tsbMoveX)
                _DXGraphic.D3DCamera.Translation(dist, 0, 0);
            else
                if (sender == tsbMoveXMinus)
                    _DXGraphic.D3DCamera.Translation(-dist, 0, 0);
                else
                    if (sender == tsbMoveY)
                        _DXGraphic.D3DCamera.Translation(0, dist, 0);
                    else
                        if (sender == tsbMoveYMinus)
                            _DXGraphic.D3DCamera.Translation(0, -dist, 0);
                        else
                            if (sender == tsbMoveZ)
                                _DXGraphic.D3DCamera.Translation(0, 0, dist);
                            else
                                if (sender == tsbMoveZMinus)
                                    _DXGraphic.D3DCamera.Translation(0, 0, -dist);

        }

        /// <summary>
        /// Shared by the six rotate buttons, each turning the camera by 10 about one axis. Note the
        /// signs: the plain button passes -10 and the Minus button +10, the same mapping as the X,
        /// Y and Z keys pressed without and with Shift.
        /// </summary>
        private void tsbDriveX_Click(object sender, EventArgs e)
        {
            float delta = -10;

            if (sender == tsbDriveX)
                _DXGraphic.D3DCamera.RotateX(delta);
            else
                if (sender == tsbDriveXMinus)
                    _DXGraphic.D3DCamera.RotateX(-delta);
                else
                    if (sender == tsbDriveY)
                        _DXGraphic.D3DCamera.RotateY(delta);
                    else
                        if (sender == tsbDriveYMinus)
                            _DXGraphic.D3DCamera.RotateY(-delta);
                        else
                            if (sender == tsbDriveZ)
                                _DXGraphic.D3DCamera.RotateZ(delta);
                            else
                                if (sender == tsbDriveZMinus)
                                    _DXGraphic.D3DCamera.RotateZ(-delta);
        }

        /// <summary>
        /// Because KeyPreview is on, these keys work whichever child has focus. KeyData includes
        /// the modifiers, so Shift+Left or Ctrl+X match no case and do nothing.
        /// </summary>
        private void ViewDX_KeyDown(object sender, KeyEventArgs e)
        {
            float dxyz = -10f;
            // Plain X gives -10 and Shift+X gives +10, mirroring the rotate buttons.
            if (e.Shift) dxyz *= -1;
            // Arrow keys move 100 units, the same step as the move buttons.
            float ds = 100f;
            switch (e.KeyData)
            {
                case Keys.X:
                case Keys.Shift | Keys.X:
                    _DXGraphic.D3DCamera.RotateX(dxyz);
                    break;
                case Keys.Y:
                case Keys.Shift | Keys.Y:
                    _DXGraphic.D3DCamera.RotateY(dxyz);
                    break;
                case Keys.Z:
                case Keys.Shift | Keys.Z:
                    _DXGraphic.D3DCamera.RotateZ(dxyz);
                    break;
                case Keys.Left:
                    _DXGraphic.D3DCamera.Translation(-ds, 0, 0);
                    break;
                case Keys.Right:
                    _DXGraphic.D3DCamera.Translation(ds, 0, 0);
                    break;
                case Keys.Up:
                    _DXGraphic.D3DCamera.Translation(0, ds, 0);
                    break;
                case Keys.Down:
                    _DXGraphic.D3DCamera.Translation(0, -ds, 0);
                    break;
                // RButton, MButton and Space combine to 2+4+32 = 38, which is Keys.Up, so this
                // case is Control+Up; it moves the camera +100 along Z.
                case Keys.RButton | Keys.MButton | Keys.Space | Keys.Control:
                    _DXGraphic.D3DCamera.Translation(0, 0, ds);
                    break;
                // Back and Space give 8+32 = 40, which is Keys.Down, so this case is Control+Down;
                // it moves the camera -100 along Z.
                case Keys.Back | Keys.Space | Keys.Control:
                    _DXGraphic.D3DCamera.Translation(0, 0, -ds);
                    break;
                case Keys.F2:
                    _DXGraphic.D3DCamera.SetViewReset();
                    break;
            }
        }

        /// <summary>
        /// Same dispatch as tsbModelTop_Click, but the preset goes to ViewObject.View instead of
        /// ViewObject.Model.
        /// </summary>
        private void tsbViewTop_Click(object sender, EventArgs e)
        {
            #region ViewView

            if (sender == tsbViewTop)
                _DXGraphic.D3DCamera.SetViewPosition(ViewObject.View, View.Top);
            else
                if (sender == tsbViewBottom)
                    _DXGraphic.D3DCamera.SetViewPosition(ViewObject.View, View.Bottom);
                else
                    if (sender == tsbViewLeft)
                        _DXGraphic.D3DCamera.SetViewPosition(ViewObject.View, View.Left);
                    else
                        if (sender == tsbViewRight)
                            _DXGraphic.D3DCamera.SetViewPosition(ViewObject.View, View.Right);
                        else
                            if (sender == tsbViewFront)
                                _DXGraphic.D3DCamera.SetViewPosition(ViewObject.View, View.Front);
                            else
                                if (sender == tsbViewBack)
                                    _DXGraphic.D3DCamera.SetViewPosition(ViewObject.View, View.Back);
                                else
                                    if (sender == tsbViewSW)
                                        _DXGraphic.D3DCamera.SetViewPosition(ViewObject.View, View.SW);
                                    else
                                        if (sender == tsbViewSE)
                                            _DXGraphic.D3DCamera.SetViewPosition(ViewObject.View, View.SE);
                                        else
                                            if (sender == tsbViewNW)
                                                _DXGraphic.D3DCamera.SetViewPosition(ViewObject.View, View.NW);
                                            else
                                                if (sender == tsbViewNE)
                                                    _DXGraphic.D3DCamera.SetViewPosition(ViewObject.View, View.NE);


            #endregion
        }

        /// <summary>
        /// Paired with the Add in ViewDX_Load, so the shared list holds only views that have not
        /// started closing.
        /// </summary>
        private void ViewDX_FormClosing(object sender, FormClosingEventArgs e)
        {
            ViewDXList.GetInstance().List.Remove(this);
        }


        /// <summary>
        /// Empty; panel3D's MouseMove is routed here, but nothing reacts to it.
        /// </summary>
        private void panel1_MouseMove(object sender, MouseEventArgs e)
        {

        }

        /// <summary>
        /// The button has CheckOnClick, so Checked already holds the new state when Click runs, and
        /// the camera lock simply mirrors it.
        /// </summary>
        private void RotationLockToolStripButton_Click(object sender, EventArgs e)
        {
            _DXGraphic.D3DCamera.IsRotationLock = RotationLockToolStripButton.Checked;
        }

        #region IDockingMinMax Members

        public event IDockingMinMax.DockChangingEventHandler DockChanging;

        public Control DockControl
        {

            get { return locDockControl; }
        }

        /// <summary>
        /// The first call remembers the target, which DockControl then returns. Later calls first
        /// detach the form from its current parent, while DockControl keeps returning the first
        /// target. In both cases HelpFunction.DockWinInControl does the actual docking into con.
        /// </summary>
        public void DockInControl(Control con)
        {
            if (locDockControl == null)
            {
                locDockControl = con;
            }
            else
            {
                Control cm = this.Parent;
                if (cm != null) cm.Controls.Remove(this);
            }
            HelpFunction.DockWinInControl(this, con);

        }
        private Control locDockControl = null;

        /// <summary>
        /// Shows or hides the maximise/restore button, as the docked 2-D panes do.
        /// </summary>
        public bool Dockabled
        {
            get { return dockMinMaxControl1.Visible; }
            set { dockMinMaxControl1.Visible = value; }
        }
        /// <summary>
        /// Starts as LayoutMaximized to match the state given to dockMinMaxControl1 in
        /// InitializeComponent.
        /// </summary>
        private SellaVia.Windows.Contracts.DockingEvent locDockState = SellaVia.Windows.Contracts.DockingEvent.LayoutMaximized;
        /// <summary>
        /// Updates the button's displayed state before notifying listeners, so handlers of
        /// DockChanging see the control already matching locDockState.
        /// </summary>
        protected void OnDockChanging()
        {
            dockMinMaxControl1.DockState = locDockState;
            if (DockChanging != null) DockChanging(this, new DockingMinMaxEventArg(locDockState));
        }
        /// <summary>
        /// Flips between LayoutNormal and LayoutMaximized. Any other state is left as it is, but
        /// DockChanging is still raised.
        /// </summary>
        private void dockMinMaxControl1_Click(object sender, EventArgs e)
        {
            switch (locDockState)
            {
                case SellaVia.Windows.Contracts.DockingEvent.LayoutNormal:
                    locDockState = SellaVia.Windows.Contracts.DockingEvent.LayoutMaximized;
                    break;
                case SellaVia.Windows.Contracts.DockingEvent.LayoutMaximized:
                    locDockState = SellaVia.Windows.Contracts.DockingEvent.LayoutNormal;
                    break;
            }
            OnDockChanging();
        }
        #endregion

        /// <summary>
        /// Wired to both panel2 and HeaderLabel. A left double-click on the header does the same
        /// toggle as the button; other mouse buttons are ignored.
        /// </summary>
        private void panel2_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
            {
                switch (locDockState)
                {
                    case SellaVia.Windows.Contracts.DockingEvent.LayoutNormal:
                        locDockState = SellaVia.Windows.Contracts.DockingEvent.LayoutMaximized;
                        break;
                    case SellaVia.Windows.Contracts.DockingEvent.LayoutMaximized:
                        locDockState = SellaVia.Windows.Contracts.DockingEvent.LayoutNormal;
                        break;
                }
                OnDockChanging();
            }
        }

        /// <summary>
        /// Gives panel3D focus as soon as the mouse enters it, and skips the call when it already
        /// has focus.
        /// </summary>
        private void panel3D_MouseEnter(object sender, EventArgs e)
        {
            if (!panel3D.Focused) panel3D.Focus();
        }
    }
}
