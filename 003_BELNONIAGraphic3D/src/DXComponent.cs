/*
 * Draws one of two building components as a concrete-textured box. The constructor stores the
 * component and unit joint data, picks a colour and material, loads the texture from the
 * assembly's embedded resources and builds the box. Refresh or a device reset rebuilds the box and
 * its placement from the current data. The number 1 or 2 decides which side of the joint the box
 * sits on, and Render draws the box at that offset.
 */
using System;
using System.Reflection;
//Microsoft Direct3D
using Microsoft.DirectX;
using Microsoft.DirectX.Direct3D;

using SellaVia.DirectX;
using BELNONIA.Project;

namespace BELNONIA.Graphic3D
{
    public class DXComponent : DXObject
    {
        #region Private Variables
        /// <summary>
        /// Box vertex buffer. It stays null while no component data is set, and Render then draws
        /// nothing.
        /// </summary>
        private VertexBuffer _Box = null;
        private Texture _Texture = null;
        /// <summary>
        /// Offset from the scene origin. CreateVBufferData recomputes it, and Render applies it
        /// before the camera transform.
        /// </summary>
        private Vector3 _Translation = new Vector3(0, 0, 0);
        #endregion

        #region Constructors
        public DXComponent(Component component, UnitJoint unitjoint, int componentNumber)
        {
            _ComponentNumber = componentNumber;

            SetData(component, unitjoint);

            // Only numbers 1 and 2 change the colour; any other number keeps the LightBlue from
            // the field initializer, which runs before this body.
            switch (componentNumber)
            {
                case 1:
                    _MaterialColor = System.Drawing.Color.YellowGreen;
                    break;
                case 2:
                    _MaterialColor = System.Drawing.Color.SteelBlue;
                    break;
            }

            MeshMaterial = new DXMaterial("Component " + componentNumber.ToString());
            Material material = new Material();
            material.Ambient = _MaterialColor;
            material.Diffuse = _MaterialColor;
            material.Emissive = System.Drawing.Color.FromArgb(255, 80, 80, 80);
            MeshMaterial.Material = material;

            _Texture = TextureLoader.FromStream(m_oD3D.D3DDevice, Assembly.GetExecutingAssembly().GetManifestResourceStream("BELNONIA.Graphic3D.Texture.Concrete.bmp"));
            m_oD3D.D3DDevice.DeviceReset += new EventHandler(D3DDevice_DeviceReset);
            CreateVBufferData();
        }
        #endregion

        #region Public Methodes
        #region Data-Members
        private System.Drawing.Color _MaterialColor = System.Drawing.Color.LightBlue;
        private Component _DataComponent = null;
        public Component DataComponent
        {
            get { return _DataComponent; }
        }

        private UnitJoint _DataUnitJoint = null;
        public UnitJoint DataUnitJoint
        {
            get { return _DataUnitJoint; }
        }

        private int _ComponentNumber = 0;
        public int ComponentNumber
        {
            get { return _ComponentNumber; }
        }
        #endregion

        #region Methods
        public void SetData(Component component, UnitJoint unitjoint)
        {
            _DataComponent = component;
            _DataUnitJoint = unitjoint;
        }

        public override void Render(Camera camera)
        {
            if (this._Box == null) return;
            m_oD3D.D3DDevice.Material = MeshMaterial.Material;
            // The translation comes first in the product, so the box is moved into place and then
            // transformed with the camera's world matrix.
            m_oD3D.D3DDevice.Transform.World = Matrix.Multiply(Matrix.Translation(_Translation.X, _Translation.Y,_Translation.Z), camera.WorldMatrix);
            m_oD3D.D3DDevice.SetTexture(0, _Texture);
            m_oD3D.D3DDevice.SetStreamSource(0, _Box, 0);
            m_oD3D.D3DDevice.VertexFormat = CustomVertex.PositionNormalTextured.Format;
            // Twelve triangles from the start of the buffer, two for each face of the box.
            m_oD3D.D3DDevice.DrawPrimitives(PrimitiveType.TriangleList, 0, 12);
            // Clears stage 0 so that objects drawn afterwards do not pick up this texture.
            m_oD3D.D3DDevice.SetTexture(0, null);
        }

        public override void Refresh()
        {
            CreateVBufferData();
        }
        #endregion

        private void D3DDevice_DeviceReset(object sender, EventArgs e)
        {
            CreateVBufferData();
        }

        private void CreateVBufferData()
        {
            // Without component data nothing is rebuilt, and any earlier box stays as it was.
            if (_DataComponent == null) return;
            float width = (float)_DataComponent.get_Width(SellaVia.Measurement.Linear.mm);
            float hight = (float)_DataComponent.get_Hight(SellaVia.Measurement.Linear.mm);
            float length = (float)_DataComponent[SellaVia.Measurement.Linear.mm];
            float jointWidth = (float)_DataUnitJoint.get_Width(SellaVia.Measurement.Linear.mm);
            float jointDisY = (float)_DataUnitJoint.get_JointDisalignmentY(SellaVia.Measurement.Linear.mm);
            float jointDisX = (float)_DataUnitJoint.get_JointDisalignmentX(SellaVia.Measurement.Linear.mm);

            // Component 1 goes on the negative X side and component 2 on the positive side, one
            // joint width apart. With width 200 and joint width 10, X is -105 and 105, so the
            // boxes span -205..-5 and 5..205. Component 1 is shifted in Y by the Y misalignment,
            // and component 2 is moved along -Z by the X misalignment. Any other number keeps the
            // previous translation, which starts at zero.
            switch (_ComponentNumber)
            {
                case 1:
                    _Translation.X = -(width + jointWidth) / 2;
                    _Translation.Y = - hight / 2 + jointDisY;
                    _Translation.Z = -length / 2;

                    break;
                case 2:
                    _Translation.X = (width + jointWidth) / 2;
                    _Translation.Y = -hight / 2;
                    _Translation.Z = -length / 2 - jointDisX;

                    break;
            }

            _Box = DXGeometry.BoxNormal(m_oD3D.D3DDevice, width, hight, length);

            // The bounding box reaches half of each size on either side of the translation, which
            // gives the X spans in the example above.
            BoundingBox.Min = new Vector3(-width / 2 + _Translation.X , -hight / 2 + _Translation.Y, -length / 2 + _Translation.Z);
            BoundingBox.Max = new Vector3(width / 2 + _Translation.X , hight / 2 + _Translation.Y, length / 2 + _Translation.Z);

        }
        #endregion

    }
}
