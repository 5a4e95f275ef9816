using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{
    /// <summary>
    /// Reply of richiestaNotaSpese.
    /// </summary>
    [DataContract]
    public class ResponseNotaSpese : ResponseEnvelope<ResponseInfo<ResponseNotaSpeseInfoSuccess>>
    {
        [JsonConstructorAttribute]
        public ResponseNotaSpese() { }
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
