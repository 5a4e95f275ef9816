using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{
    /// <summary>
    /// Reply of richiestaAnticipi.
    /// </summary>
    [DataContract]
    public class ResponseRichiestaAnticipi : ResponseEnvelope<ResponseInfo<ResponseRichiestaAnticipiInfoSuccess>>
    {
        [JsonConstructorAttribute]
        public ResponseRichiestaAnticipi() { }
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
