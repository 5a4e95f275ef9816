using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{
    /// <summary>
    /// A project, node and activity triple.
    /// </summary>
    [DataContract]
    public class Progetto
    {
        [JsonConstructorAttribute]
        public Progetto() { }

        [DataMember(Name="id_progetto", EmitDefaultValue=false)]
        public int? IdProgetto { get; set; }

        [DataMember(Name="codice_progetto", EmitDefaultValue=false)]
        public string CodiceProgetto { get; set; }

        [DataMember(Name="descrizione_progetto", EmitDefaultValue=false)]
        public string DescrizioneProgetto { get; set; }

        [DataMember(Name="id_nodo", EmitDefaultValue=false)]
        public int? IdNodo { get; set; }

        [DataMember(Name="codice_nodo", EmitDefaultValue=false)]
        public string CodiceNodo { get; set; }

        [DataMember(Name="descrizione_nodo", EmitDefaultValue=false)]
        public string DescrizioneNodo { get; set; }

        [DataMember(Name="id_attivita", EmitDefaultValue=false)]
        public int? IdAttivita { get; set; }

        [DataMember(Name="codice_attivita", EmitDefaultValue=false)]
        public string CodiceAttivita { get; set; }

        [DataMember(Name="descrizione_attivita", EmitDefaultValue=false)]
        public string DescrizioneAttivita { get; set; }
    }
}
