using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{
    /// <summary>
    /// Reply of notificaAnticipi.
    /// </summary>
    [DataContract]
    public class ResponseNotificaAnticipi : ResponseEnvelope<ResponseNotificaAnticipiInfo>
    {
        [JsonConstructorAttribute]
        public ResponseNotificaAnticipi() { }
    }

    /// <summary>
    /// The info part: the ids recorded and the ids refused.
    /// </summary>
    [DataContract]
    public class ResponseNotificaAnticipiInfo
    {
        [JsonConstructorAttribute]
        public ResponseNotificaAnticipiInfo() { }

        [DataMember(Name="success", EmitDefaultValue=false)]
        public List<ResponseNotificaAnticipiInfoSuccess> Success { get; set; }

        [DataMember(Name="error", EmitDefaultValue=false)]
        public List<ResponseNotificaAnticipiInfoErrors> Error { get; set; }
    }

    /// <summary>
    /// One id recorded.
    /// </summary>
    [DataContract]
    public class ResponseNotificaAnticipiInfoSuccess
    {
        [JsonConstructorAttribute]
        public ResponseNotificaAnticipiInfoSuccess() { }

        [DataMember(Name="id_anticipo", EmitDefaultValue=false)]
        public int? IdAnticipo { get; set; }
    }

    /// <summary>
    /// One id refused, with the reason.
    /// </summary>
    [DataContract]
    public class ResponseNotificaAnticipiInfoErrors
    {
        [JsonConstructorAttribute]
        public ResponseNotificaAnticipiInfoErrors() { }

        [DataMember(Name="id_anticipo", EmitDefaultValue=false)]
        public int? IdAnticipo { get; set; }

        [DataMember(Name="error", EmitDefaultValue=false)]
        public string Error { get; set; }
    }
}
