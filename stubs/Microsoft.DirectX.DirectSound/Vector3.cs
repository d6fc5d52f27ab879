// Stand-in for Managed DirectX (Microsoft.DirectX): the vector the DirectSound callers pass.
namespace Microsoft.DirectX
{
    /// <summary>A point or direction in 3D space; a value type, so a copy can be changed and set back.</summary>
    public struct Vector3
    {
        public float X;
        public float Y;
        public float Z;

        public Vector3(float x, float y, float z)
        {
            X = x;
            Y = y;
            Z = z;
        }
    }
}
