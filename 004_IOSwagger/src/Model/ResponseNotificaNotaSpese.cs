using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{
    /// <summary>
    /// Reply of notificaNotaSpese.
    /// </summary>
    [DataContract]
    public class ResponseNotificaNotaSpese : ResponseEnvelope<ResponseNotificaNotaSpeseInfo>
    {
        [JsonConstructorAttribute]
        public ResponseNotificaNotaSpese() { }
    }

    /// <summary>
    /// The info part: the ids recorded and the ids refused.
    /// </summary>
    [DataContract]
    public class ResponseNotificaNotaSpeseInfo
    {
        [JsonConstructorAttribute]
        public ResponseNotificaNotaSpeseInfo() { }

        [DataMember(Name="success", EmitDefaultValue=false)]
        public List<ResponseNotificaNotaSpeseInfoSuccess> Success { get; set; }

        [DataMember(Name="error", EmitDefaultValue=false)]
        public List<ResponseNotificaNotaSpeseInfoErrors> Error { get; set; }
    }

    /// <summary>
    /// One id recorded.
    /// </summary>
    [DataContract]
    public class ResponseNotificaNotaSpeseInfoSuccess
    {
        [JsonConstructorAttribute]
        public ResponseNotificaNotaSpeseInfoSuccess() { }

        [DataMember(Name="id_spesa", EmitDefaultValue=false)]
        public int? IdSpesa { get; set; }
    }

    /// <summary>
    /// One id refused, with the reason.
    /// </summary>
    [DataContract]
    public class ResponseNotificaNotaSpeseInfoErrors
    {
        [JsonConstructorAttribute]
        public ResponseNotificaNotaSpeseInfoErrors() { }

        [DataMember(Name="id_spesa", EmitDefaultValue=false)]
        public int? IdSpesa { get; set; }

        [DataMember(Name="error", EmitDefaultValue=false)]
        public string Error { get; set; }
    }
}
