// Stand-in for the vendor's SellaVia.DirectX.Camera, the Direct3D view camera, which needs Managed
// DirectX on Windows. It keeps the world matrix (turns, moves and preset views) honestly; nothing
// is drawn with it.

using System;
using System.Windows.Forms;
using Microsoft.DirectX;

namespace SellaVia.DirectX
{
    /// <summary>
    /// Turns and moves the scene. The world matrix is: model centre to the origin, then the turn,
    /// then the move. Angles are in degrees.
    /// </summary>
    public class Camera
    {
        public delegate void CameraChangedHandler(object sender, EventArgs e);

        /// <summary>What a preset view turns: the model or the view.</summary>
        public enum ViewObject { Model, View }

        /// <summary>Preset views: the six sides and four corners seen from above.</summary>
        public enum View { Top, Bottom, Left, Right, Front, Back, SW, SE, NW, NE }

        private Vector3 modelCenter;
        private Matrix rotation = Matrix.Identity;
        private Matrix translation = Matrix.Identity;

        /// <summary>Raised after every change of the world matrix.</summary>
        public event CameraChangedHandler CameraChanged;

        public Matrix WorldMatrix
        {
            get { return Matrix.Multiply(Matrix.Multiply(Matrix.Translation(-modelCenter.X, -modelCenter.Y, -modelCenter.Z), rotation), translation); }
        }

        /// <summary>Distance at which the whole model is seen; a wheel step moves a tenth of it.</summary>
        public float DefaultRadius { get; set; }

        /// <summary>While true, the Rotate methods do nothing.</summary>
        public bool IsRotationLock { get; set; }

        /// <summary>Sets the model centre and the default distance, and resets the view.</summary>
        public void SetDefault(Vector3 center, float radius)
        {
            modelCenter = center;
            DefaultRadius = radius;
            SetViewReset();
        }

        /// <summary>Moves the model centre to the origin and resets the view.</summary>
        public void SetModelCenter(Vector3 center)
        {
            modelCenter = center;
            SetViewReset();
        }

        /// <summary>Back to the front view without any move.</summary>
        public void SetViewReset()
        {
            rotation = Matrix.Identity;
            translation = Matrix.Identity;
            OnCameraChanged();
        }

        public void RotateX(float angle)
        {
            Rotate(Matrix.RotationX(Radians(angle)));
        }

        public void RotateY(float angle)
        {
            Rotate(Matrix.RotationY(Radians(angle)));
        }

        public void RotateZ(float angle)
        {
            Rotate(Matrix.RotationZ(Radians(angle)));
        }

        /// <summary>Moves the scene by (x, y, z) on top of the turn.</summary>
        public void Translation(float x, float y, float z)
        {
            translation = Matrix.Multiply(translation, Matrix.Translation(x, y, z));
            OnCameraChanged();
        }

        /// <summary>Each wheel step forward (Delta 120) brings the scene a tenth of DefaultRadius closer;
        /// a step back moves it away.</summary>
        public void MouseWheel(MouseEventArgs e)
        {
            Translation(0, 0, -e.Delta / 120f * DefaultRadius / 10f);
        }

        /// <summary>Turns the scene to a preset view; model and view presets turn it alike, and the
        /// move is kept.</summary>
        public void SetViewPosition(ViewObject viewObject, View view)
        {
            float tilt = 0, turn = 0;
            switch (view)
            {
                case View.Top: tilt = 90; break;
                case View.Bottom: tilt = -90; break;
                case View.Left: turn = 90; break;
                case View.Right: turn = -90; break;
                case View.Back: turn = 180; break;
                case View.SW: tilt = 30; turn = 45; break;
                case View.SE: tilt = 30; turn = -45; break;
                case View.NW: tilt = 30; turn = 135; break;
                case View.NE: tilt = 30; turn = -135; break;
            }
            rotation = Matrix.Multiply(Matrix.RotationY(Radians(turn)), Matrix.RotationX(Radians(tilt)));
            OnCameraChanged();
        }

        private void Rotate(Matrix turn)
        {
            if (IsRotationLock) return;
            rotation = Matrix.Multiply(rotation, turn);
            OnCameraChanged();
        }

        private void OnCameraChanged()
        {
            if (CameraChanged != null) CameraChanged(this, EventArgs.Empty);
        }

        private static float Radians(float degrees)
        {
            return (float)(degrees * Math.PI / 180);
        }
    }
}
