using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{
    /// <summary>
    /// Reply of richiestaProgetti.
    /// </summary>
    [DataContract]
    public class ResponseRichiestaProgetti : ResponseEnvelope<ResponseInfo<ResponseRichiestaProgettiInfoSuccess>>
    {
        [JsonConstructorAttribute]
        public ResponseRichiestaProgetti() { }
    }
}
