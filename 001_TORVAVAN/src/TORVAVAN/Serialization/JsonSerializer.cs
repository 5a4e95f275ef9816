/*
 * Serializes with Newtonsoft.Json and leaves out null properties. The explicit implementation
 * means callers reach these methods only through ISerializer<T>.
 */
using Newtonsoft.Json;

namespace TORVAVAN.Serialization
{
    internal class JsonSerializer<T> : ISerializer<T>
    {
        string ISerializer<T>.Serialize(T obj)
        {
            return JsonConvert.SerializeObject(obj, new JsonSerializerSettings
            {
                NullValueHandling = NullValueHandling.Ignore
            });
        }

        T ISerializer<T>.Deserialize(string input)
        {
            return JsonConvert.DeserializeObject<T>(input);
        }
    }
}
