/*
 * Maps a SerializerType to an ISerializer<T>. Json is the only value defined, and any other value
 * falls to the default branch, which returns null.
 */
using Newtonsoft.Json;

namespace TORVAVAN.Serialization
{
    internal enum SerializerType
    {
        Json,
    }

    internal static class SerializerFactory<T>
    {
        internal static ISerializer<T> Create(SerializerType serializerType)
        {
            ISerializer<T> serializer = null;

            switch (serializerType)
            {
                case SerializerType.Json:
                    serializer = new JsonSerializer<T>();
                    break;
                default:
                    break;
            }

            return serializer;
        }
    }
}
