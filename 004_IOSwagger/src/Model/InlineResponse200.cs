using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{
    /// <summary>
    /// One item of the getVer reply.
    /// </summary>
    [DataContract]
    public class InlineResponse200
    {
        [JsonConstructorAttribute]
        public InlineResponse200() { }
    }
}
