using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{
    /// <summary>
    /// Reply of richiestaCollaboratori.
    /// </summary>
    [DataContract]
    public class ResponseAnagraficaCollaboratori : ResponseEnvelope<ResponseInfo<ResponseAnagraficaCollaboratoriInfoSuccess>>
    {
        [JsonConstructorAttribute]
        public ResponseAnagraficaCollaboratori() { }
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
