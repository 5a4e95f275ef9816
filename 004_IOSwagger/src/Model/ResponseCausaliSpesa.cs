using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{
    /// <summary>
    /// Reply envelope: code (200 or an error code), description and the info part.
    /// </summary>
    [DataContract]
    public class ResponseCausaliSpesa
    {
        [JsonConstructorAttribute]
        public ResponseCausaliSpesa() { }

        [DataMember(Name="code", EmitDefaultValue=false)]
        public int? Code { get; set; }

        [DataMember(Name="description", EmitDefaultValue=false)]
        public string Description { get; set; }

        [DataMember(Name="info", EmitDefaultValue=false)]
        public InfoCausaliSpesa Info { get; set; }
    }
}
