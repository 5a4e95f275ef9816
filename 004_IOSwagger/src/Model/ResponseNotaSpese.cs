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
    public class ResponseNotaSpese
    {
        [JsonConstructorAttribute]
        public ResponseNotaSpese() { }

        [DataMember(Name="code", EmitDefaultValue=false)]
        public int? Code { get; set; }

        [DataMember(Name="description", EmitDefaultValue=false)]
        public string Description { get; set; }

        [DataMember(Name="info", EmitDefaultValue=false)]
        public ResponseNotaSpeseInfo Info { get; set; }
    }

    /// <summary>
    /// The info part: the success part.
    /// </summary>
    [DataContract]
    public class ResponseNotaSpeseInfo
    {
        [JsonConstructorAttribute]
        public ResponseNotaSpeseInfo() { }

        [DataMember(Name="success", EmitDefaultValue=false)]
        public ResponseNotaSpeseInfoSuccess Success { get; set; }
    }

    /// <summary>
    /// The success part: the list asked for.
    /// </summary>
    [DataContract]
    public class ResponseNotaSpeseInfoSuccess
    {
        [JsonConstructorAttribute]
        public ResponseNotaSpeseInfoSuccess() { }

        [DataMember(Name="nota_spese_risposta", EmitDefaultValue=false)]
        public List<NotaSpese> NotaSpeseRisposta { get; set; }
    }
}
