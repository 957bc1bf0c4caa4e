using System.IO;
using System.Runtime.Serialization.Formatters.Binary;

namespace GarneLor
{
    /// <summary>
    /// Deep copy of [Serializable] objects (the input and layout classes).
    /// </summary>
    public static class DeepCopyHelper
    {
        public static T DeepCopy<T>(T target)
        {
            BinaryFormatter formatter = new BinaryFormatter();
            using (MemoryStream stream = new MemoryStream())
            {
                formatter.Serialize(stream, target);
                stream.Position = 0;
                return (T)formatter.Deserialize(stream);
            }
        }
    }
}
