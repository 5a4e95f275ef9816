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
    public class ResponseNotificaNotaSpese
    {
        [JsonConstructorAttribute]
        public ResponseNotificaNotaSpese() { }

        [DataMember(Name="code", EmitDefaultValue=false)]
        public int? Code { get; set; }

        [DataMember(Name="description", EmitDefaultValue=false)]
        public string Description { get; set; }

        [DataMember(Name="info", EmitDefaultValue=false)]
        public ResponseNotificaNotaSpeseInfo Info { get; set; }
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
