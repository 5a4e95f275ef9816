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
    public class ResponseRichiestaAnticipi
    {
        [JsonConstructorAttribute]
        public ResponseRichiestaAnticipi() { }

        [DataMember(Name="code", EmitDefaultValue=false)]
        public int? Code { get; set; }

        [DataMember(Name="description", EmitDefaultValue=false)]
        public string Description { get; set; }

        [DataMember(Name="info", EmitDefaultValue=false)]
        public ResponseRichiestaAnticipiInfo Info { get; set; }
    }

    /// <summary>
    /// The info part: the success part.
    /// </summary>
    [DataContract]
    public class ResponseRichiestaAnticipiInfo
    {
        [JsonConstructorAttribute]
        public ResponseRichiestaAnticipiInfo() { }

        [DataMember(Name="success", EmitDefaultValue=false)]
        public ResponseRichiestaAnticipiInfoSuccess Success { get; set; }
    }

    /// <summary>
    /// The success part: the list asked for.
    /// </summary>
    [DataContract]
    public class ResponseRichiestaAnticipiInfoSuccess
    {
        [JsonConstructorAttribute]
        public ResponseRichiestaAnticipiInfoSuccess() { }

        [DataMember(Name="anticipi_risposta", EmitDefaultValue=false)]
        public List<Anticipo> AnticipiRisposta { get; set; }
    }
}
