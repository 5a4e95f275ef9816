using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{
    /// <summary>
    /// Reply of richiestaCausaliSpesa.
    /// </summary>
    [DataContract]
    public class ResponseCausaliSpesa : ResponseEnvelope<InfoCausaliSpesa>
    {
        [JsonConstructorAttribute]
        public ResponseCausaliSpesa() { }
    }
}
