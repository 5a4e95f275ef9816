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
    public class ResponseAnagraficaCollaboratori
    {
        [JsonConstructorAttribute]
        public ResponseAnagraficaCollaboratori() { }

        [DataMember(Name="code", EmitDefaultValue=false)]
        public int? Code { get; set; }

        [DataMember(Name="description", EmitDefaultValue=false)]
        public string Description { get; set; }

        [DataMember(Name="info", EmitDefaultValue=false)]
        public ResponseAnagraficaCollaboratoriInfo Info { get; set; }
    }

    /// <summary>
    /// The info part: the success part.
    /// </summary>
    [DataContract]
    public class ResponseAnagraficaCollaboratoriInfo
    {
        [JsonConstructorAttribute]
        public ResponseAnagraficaCollaboratoriInfo() { }

        [DataMember(Name="success", EmitDefaultValue=false)]
        public ResponseAnagraficaCollaboratoriInfoSuccess Success { get; set; }
    }

    /// <summary>
    /// The success part: the list asked for.
    /// </summary>
    [DataContract]
    public class ResponseAnagraficaCollaboratoriInfoSuccess
    {
        [JsonConstructorAttribute]
        public ResponseAnagraficaCollaboratoriInfoSuccess() { }

        [DataMember(Name="collaboratori_risposta", EmitDefaultValue=false)]
        public List<Collaboratore> CollaboratoriRisposta { get; set; }
    }
}
