/*
 * Wraps Newtonsoft.Json with two fixed settings, so reads use the camel-case resolver and writes
 * use the version-ignoring resolver.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Serialization;

namespace WebApiSyncClient
{
   /// <summary>
   /// Encapsulates Newtonsoft.Json Serializer
   /// </summary>
   public class Serializer
   {
      private static JsonSerializerSettings _serializerSettings;
      private static JsonSerializerSettings _ignoreVersionSerializerSettings;

      /// <summary>
      /// The static constructor runs once before any member is used, so both settings exist before
      /// the first call.
      /// </summary>
      static Serializer()
      {
         _serializerSettings = new JsonSerializerSettings();
         _serializerSettings.ContractResolver = new CamelCasePropertyNamesContractResolver();

         _ignoreVersionSerializerSettings = new JsonSerializerSettings();
         _ignoreVersionSerializerSettings.ContractResolver = new IgnoreVersionSerializerContractResolver();
      }

      public static T DeserializeObject<T>(string value)
      {
         return JsonConvert.DeserializeObject<T>(value, _serializerSettings);
      }

      /// <summary>
      /// Writing uses only the second settings, not the camel-case resolver.
      /// </summary>
      public static string SerializeObject(object value)
      {
         return JsonConvert.SerializeObject(value,_ignoreVersionSerializerSettings);
      }
   }
}
