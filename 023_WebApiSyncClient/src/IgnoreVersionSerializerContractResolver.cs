/*
 * Newtonsoft contract resolver that writes property names in camelCase and leaves out of
 * serialized output every property whose camelCase name is on its ignore list, which starts with
 * version and versionAsInt.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Serialization;
using System;
using System.Collections.Generic;
using System.Linq;

namespace WebApiSyncClient
{
    public class IgnoreVersionSerializerContractResolver : CamelCasePropertyNamesContractResolver
    {
        protected readonly List<string> Ignores;

        public IgnoreVersionSerializerContractResolver()
        {
            Ignores = new List<string>();
            Ignores.Add("version");
            Ignores.Add("versionAsInt");
        }

        public void Ignore(string propertyName)
        {
            Ignores.Add(propertyName);
        }

        /// <summary>
        /// Matching is by name alone; the type argument is not used, and names must be given in
        /// camelCase, as the base resolver produces them.
        /// </summary>
        public bool IsIgnored(Type type, string propertyName)
        {
            return Ignores.Contains(propertyName);
        }

        protected override JsonProperty CreateProperty(System.Reflection.MemberInfo member, MemberSerialization memberSerialization)
        {
            JsonProperty property = base.CreateProperty(member, memberSerialization);
            if (IsIgnored(property.DeclaringType, property.PropertyName) || IsIgnored(property.DeclaringType.BaseType, property.PropertyName))
            {
                // The property stays in the contract, so only writing is suppressed and reading it
                // is unaffected.
                property.ShouldSerialize = instance => { return false; };
            }
            return property;
        }
    }
}
