using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{
    /// <summary>
    /// Credentials of the login call: user, password and company.
    /// </summary>
    [DataContract]
    public class PolyedroUser
    {
        [JsonConstructorAttribute]
        public PolyedroUser() { }

        [DataMember(Name="username", EmitDefaultValue=false)]
        public string Username { get; set; }

        [DataMember(Name="password", EmitDefaultValue=false)]
        public string Password { get; set; }

        [DataMember(Name="company", EmitDefaultValue=false)]
        public int? Company { get; set; }
    }
}
