// Stand-in for Managed DirectX's Microsoft.DirectX.Vector3, which needs DirectX on Windows: a point
// or direction with three float co-ordinates.

namespace Microsoft.DirectX
{
    /// <summary>A point or direction in 3-D space.</summary>
    public struct Vector3
    {
        public float X;
        public float Y;
        public float Z;

        public Vector3(float valueX, float valueY, float valueZ)
        {
            X = valueX;
            Y = valueY;
            Z = valueZ;
        }
    }
}
