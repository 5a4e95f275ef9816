using System;
using System.Linq;
using System.Text;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using System.ComponentModel.DataAnnotations;

namespace IO.Swagger.Model
{ 
    /// <summary>
    /// RichiestaNotificaAnticipi
    /// </summary>
    [DataContract]
    public class RichiestaNotificaAnticipi : IEquatable<RichiestaNotificaAnticipi>
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="RichiestaNotificaAnticipi" /> class.
        /// </summary>
        /// <param name="IdCompany">IdCompany.</param>
        /// <param name="NotificaAnticipi">NotificaAnticipi.</param>
        public RichiestaNotificaAnticipi(int? IdCompany = default(int?), List<RichiestaNotificaAnticipiNotificaAnticipi> NotificaAnticipi = default(List<RichiestaNotificaAnticipiNotificaAnticipi>))
        {
            // Unlike the request bodies, this constructor does not require IdCompany. A null id is
            // simply omitted from the JSON.
            this.IdCompany = IdCompany;
            // The list is kept by reference, so entries the caller adds afterwards are sent too.
            this.NotificaAnticipi = NotificaAnticipi;
        }
        
        /// <summary>
        /// Gets or Sets IdCompany
        /// </summary>
        [DataMember(Name="id_company", EmitDefaultValue=false)]
        public int? IdCompany { get; set; }

        /// <summary>
        /// Gets or Sets NotificaAnticipi
        /// </summary>
        [DataMember(Name="notifica_anticipi", EmitDefaultValue=false)]
        public List<RichiestaNotificaAnticipiNotificaAnticipi> NotificaAnticipi { get; set; }

        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()
        {
            var sb = new StringBuilder();
            sb.Append("class RichiestaNotificaAnticipi {\n");
            sb.Append("  IdCompany: ").Append(IdCompany).Append("\n");
            // A List appends its type name here, not the individual decisions.
            sb.Append("  NotificaAnticipi: ").Append(NotificaAnticipi).Append("\n");
            sb.Append("}\n");
            return sb.ToString();
        }
  
        /// <summary>
        /// Returns the JSON string presentation of the object
        /// </summary>
        /// <returns>JSON string presentation of the object</returns>
        public string ToJson()
        {
            // Each entry becomes an object with id_anticipo and esito. Null fields inside an entry
            // are omitted too, and an empty list is written as [].
            return JsonConvert.SerializeObject(this, Newtonsoft.Json.Formatting.Indented);
        }

        /// <summary>
        /// Returns true if objects are equal
        /// </summary>
        /// <param name="obj">Object to be compared</param>
        /// <returns>Boolean</returns>
        public override bool Equals(object obj)
        {
            return this.Equals(obj as RichiestaNotificaAnticipi);
        }

        /// <summary>
        /// Returns true if RichiestaNotificaAnticipi instances are equal
        /// </summary>
        /// <param name="other">Instance of RichiestaNotificaAnticipi to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(RichiestaNotificaAnticipi other)
        {
            if (other == null)
                return false;

            // The decisions must match in the same order, so the same entries in another order
            // make two requests unequal. A null list and an empty list are also unequal.
            return 
                (
                    this.IdCompany == other.IdCompany ||
                    this.IdCompany != null &&
                    this.IdCompany.Equals(other.IdCompany)
                ) && 
                (
                    this.NotificaAnticipi == other.NotificaAnticipi ||
                    this.NotificaAnticipi != null &&
                    other.NotificaAnticipi != null &&
                    this.NotificaAnticipi.SequenceEqual(other.NotificaAnticipi)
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
                // With neither field set the hash is 41. Each non-null field folds in as hash * 59
                // plus its hash; the list folds in its length, so equal lists hash alike.
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                if (this.IdCompany != null)
                    hash = hash * 59 + this.IdCompany.GetHashCode();
                if (this.NotificaAnticipi != null)
                    hash = hash * 59 + this.NotificaAnticipi.Count;
                return hash;
            }
        }
    }
}
