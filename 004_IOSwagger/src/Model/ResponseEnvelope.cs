using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{
    /// <summary>
    /// Reply envelope of the expense-report service: code (200 or an error code), description and the info part.
    /// </summary>
    [DataContract]
    public class ResponseEnvelope<TInfo>
    {
        [JsonConstructorAttribute]
        public ResponseEnvelope() { }

        [DataMember(Name="code", EmitDefaultValue=false)]
        public int? Code { get; set; }

        [DataMember(Name="description", EmitDefaultValue=false)]
        public string Description { get; set; }

        [DataMember(Name="info", EmitDefaultValue=false)]
        public TInfo Info { get; set; }
    }

    /// <summary>
    /// The info part of a reply: its success part.
    /// </summary>
    [DataContract]
    public class ResponseInfo<TSuccess>
    {
        [JsonConstructorAttribute]
        public ResponseInfo() { }

        [DataMember(Name="success", EmitDefaultValue=false)]
        public TSuccess Success { get; set; }
    }
}
