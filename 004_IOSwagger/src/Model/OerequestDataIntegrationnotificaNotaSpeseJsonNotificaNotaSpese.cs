using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{
    /// <summary>
    /// One expense report outcome: 1 ACCETTATO; 2 RESPINTO.
    /// </summary>
    [DataContract]
    public class OerequestDataIntegrationnotificaNotaSpeseJsonNotificaNotaSpese
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="OerequestDataIntegrationnotificaNotaSpeseJsonNotificaNotaSpese" /> class.
        /// </summary>
        [JsonConstructorAttribute]
        protected OerequestDataIntegrationnotificaNotaSpeseJsonNotificaNotaSpese() { }

        public OerequestDataIntegrationnotificaNotaSpeseJsonNotificaNotaSpese(int? IdSpesa = default(int?), int? Esito = default(int?))
        {
            this.IdSpesa = IdSpesa;
            this.Esito = Esito;
        }

        [DataMember(Name="id_spesa", EmitDefaultValue=false)]
        public int? IdSpesa { get; set; }

        [DataMember(Name="esito", EmitDefaultValue=false)]
        public int? Esito { get; set; }
    }
}
