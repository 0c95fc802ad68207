// Stand-in for Jil's JSON class (Jil is not served by any package registry here):
// Serialize/Deserialize as the project calls them, handed on to Newtonsoft.Json.
using Newtonsoft.Json;

namespace Jil
{
    public static class JSON
    {
        public static string Serialize<T>(T data)
        {
            return JsonConvert.SerializeObject(data, typeof(T), null);
        }

        public static T Deserialize<T>(string text)
        {
            return JsonConvert.DeserializeObject<T>(text);
        }
    }
}
