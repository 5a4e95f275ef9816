using System;
using System.Linq;
using System.Text;
using System.Runtime.Serialization;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using System.ComponentModel.DataAnnotations;

namespace IO.Swagger.Model
{ 
    /// <summary>
    /// RichiestaNotificaAnticipiNotificaAnticipi
    /// </summary>
    [DataContract]
    public class RichiestaNotificaAnticipiNotificaAnticipi : IEquatable<RichiestaNotificaAnticipiNotificaAnticipi>
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="RichiestaNotificaAnticipiNotificaAnticipi" /> class.
        /// </summary>
        /// <param name="IdAnticipo">IdAnticipo.</param>
        /// <param name="Esito">1 ACCETTATO; 2 RESPINTO.</param>
        public RichiestaNotificaAnticipiNotificaAnticipi(int? IdAnticipo = default(int?), int? Esito = default(int?))
        {
            // Neither field is required. An entry built with no arguments serializes as {}.
            this.IdAnticipo = IdAnticipo;
            // Esito is stored as given, and nothing here limits it to the two codes 1 and 2 listed
            // for it.
            this.Esito = Esito;
        }
        
        /// <summary>
        /// Gets or Sets IdAnticipo
        /// </summary>
        [DataMember(Name="id_anticipo", EmitDefaultValue=false)]
        public int? IdAnticipo { get; set; }

        /// <summary>
        /// 1 ACCETTATO; 2 RESPINTO
        /// </summary>
        /// <value>1 ACCETTATO; 2 RESPINTO</value>
        [DataMember(Name="esito", EmitDefaultValue=false)]
        public int? Esito { get; set; }

        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()
        {
            var sb = new StringBuilder();
            sb.Append("class RichiestaNotificaAnticipiNotificaAnticipi {\n");
            sb.Append("  IdAnticipo: ").Append(IdAnticipo).Append("\n");
            // Null fields print as an empty value after the label.
            sb.Append("  Esito: ").Append(Esito).Append("\n");
            sb.Append("}\n");
            return sb.ToString();
        }
  
        /// <summary>
        /// Returns the JSON string presentation of the object
        /// </summary>
        /// <returns>JSON string presentation of the object</returns>
        public string ToJson()
        {
            // The output uses the keys id_anticipo and esito and omits any that are null.
            return JsonConvert.SerializeObject(this, Newtonsoft.Json.Formatting.Indented);
        }

        /// <summary>
        /// Returns true if objects are equal
        /// </summary>
        /// <param name="obj">Object to be compared</param>
        /// <returns>Boolean</returns>
        public override bool Equals(object obj)
        {
            return this.Equals(obj as RichiestaNotificaAnticipiNotificaAnticipi);
        }

        /// <summary>
        /// Returns true if RichiestaNotificaAnticipiNotificaAnticipi instances are equal
        /// </summary>
        /// <param name="other">Instance of RichiestaNotificaAnticipiNotificaAnticipi to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(RichiestaNotificaAnticipiNotificaAnticipi other)
        {
            if (other == null)
                return false;

            // Entries compare by value. The parent request's SequenceEqual depends on this when
            // comparing its lists.
            return 
                (
                    this.IdAnticipo == other.IdAnticipo ||
                    this.IdAnticipo != null &&
                    this.IdAnticipo.Equals(other.IdAnticipo)
                ) && 
                (
                    this.Esito == other.Esito ||
                    this.Esito != null &&
                    this.Esito.Equals(other.Esito)
                );
        }

        /// <summary>
        /// Gets the hash code
        /// </summary>
        /// <returns>Hash code</returns>
        public override int GetHashCode()
        {
            unchecked // Overflow is fine, just wrap
            {
                // For example, IdAnticipo 3 with Esito 1 gives (41 * 59 + 3) * 59 + 1 = 142899.
                // With Esito null the result is 2422.
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                if (this.IdAnticipo != null)
                    hash = hash * 59 + this.IdAnticipo.GetHashCode();
                if (this.Esito != null)
                    hash = hash * 59 + this.Esito.GetHashCode();
                return hash;
            }
        }
    }
}
