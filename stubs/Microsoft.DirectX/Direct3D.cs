// Stand-in for Managed DirectX's Microsoft.DirectX.Direct3D (Device and the types drawn with it),
// which needs DirectX on Windows. The device keeps the states it is given and draws nothing.

using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace Microsoft.DirectX.Direct3D
{
    /// <summary>Rendering device of one window. The stand-in keeps its states and draws nothing.</summary>
    public class Device
    {
        /// <summary>A device for the window; the stand-in opens no DirectX device.</summary>
        public Device(Control renderWindow)
        {
        }

#pragma warning disable 67
        /// <summary>Raised after a lost device has been reset; the stand-in device is never lost.</summary>
        public event EventHandler DeviceReset;
#pragma warning restore 67

        public Material Material { get; set; }

        public Transforms Transform { get; } = new Transforms();

        public RenderStates RenderState { get; } = new RenderStates();

        public VertexFormats VertexFormat { get; set; }

        /// <summary>Binds a texture to a stage (null unbinds); nothing is drawn with it.</summary>
        public void SetTexture(int stage, Texture texture)
        {
        }

        /// <summary>Binds a vertex buffer to a stream; nothing is drawn from it.</summary>
        public void SetStreamSource(int streamNumber, VertexBuffer streamData, int offsetInBytes)
        {
        }

        /// <summary>Draws primitives from the bound stream; the stand-in draws nothing.</summary>
        public void DrawPrimitives(PrimitiveType primitiveType, int startVertex, int primitiveCount)
        {
        }
    }

    /// <summary>The device's transforms.</summary>
    public class Transforms
    {
        public Matrix World { get; set; } = Matrix.Identity;
    }

    /// <summary>The device's render states used here.</summary>
    public class RenderStates
    {
        public bool AlphaBlendEnable { get; set; }
        public Blend SourceBlend { get; set; }
        public Blend DestinationBlend { get; set; }
    }

    /// <summary>Blend factors.</summary>
    public enum Blend
    {
        SourceAlpha = 5,
        InvSourceAlpha = 6
    }

    /// <summary>Kinds of primitives drawn from a vertex stream.</summary>
    public enum PrimitiveType
    {
        TriangleList = 4
    }

    /// <summary>Flags that describe a vertex layout.</summary>
    [Flags]
    public enum VertexFormats
    {
        None = 0,
        Position = 2,
        Normal = 16,
        Texture1 = 256
    }

    /// <summary>Predefined vertex layouts.</summary>
    public static class CustomVertex
    {
        /// <summary>A vertex with position, normal and one texture co-ordinate.</summary>
        public struct PositionNormalTextured
        {
            public const VertexFormats Format = VertexFormats.Position | VertexFormats.Normal | VertexFormats.Texture1;
        }
    }

    /// <summary>Lighting colours of a surface.</summary>
    public struct Material
    {
        public Color Ambient { get; set; }
        public Color Diffuse { get; set; }
        public Color Emissive { get; set; }
    }

    /// <summary>Vertices held for the device.</summary>
    public class VertexBuffer
    {
        /// <summary>Room for numVerts vertices of the type; the stand-in holds no data.</summary>
        public VertexBuffer(Type typeVertexType, int numVerts, Device device)
        {
        }
    }

    /// <summary>An image for texturing surfaces.</summary>
    public class Texture
    {
        internal Texture()
        {
        }
    }

    /// <summary>Loads textures.</summary>
    public static class TextureLoader
    {
        /// <summary>A texture for the image in the stream; the stand-in reads nothing, so a
        /// missing stream (null) gives a texture too.</summary>
        public static Texture FromStream(Device device, Stream stream)
        {
            return new Texture();
        }
    }
}
