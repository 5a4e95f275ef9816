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
    /// Expense category with four tri-state flags. A null flag is omitted from the JSON because of
    /// EmitDefaultValue=false. False is still written, because the default of bool? is null, not
    /// false, so null and false must be kept distinct when building requests.
    /// </summary>
    [DataContract]
    public class CausaleSpesa :  IEquatable<CausaleSpesa>
    {

        

        /// <summary>
        /// All parameters default to null, so a flag that isn't passed stays unset rather than
        /// becoming false.
        /// </summary>
        public CausaleSpesa(int? IdCausale = default(int?), string Descrizione = default(string), bool? FlgRiaddebito = default(bool?), bool? FlgRimborsabile = default(bool?), bool? FlgUsoAuto = default(bool?), bool? FlgRimborsoKm = default(bool?))
        {
            this.IdCausale = IdCausale;
            this.Descrizione = Descrizione;
            this.FlgRiaddebito = FlgRiaddebito;
            this.FlgRimborsabile = FlgRimborsabile;
            this.FlgUsoAuto = FlgUsoAuto;
            this.FlgRimborsoKm = FlgRimborsoKm;
            
        }
        
        /// <summary>
        /// Gets or Sets IdCausale
        /// </summary>
        [DataMember(Name="id_causale", EmitDefaultValue=false)]
        public int? IdCausale { get; set; }

        /// <summary>
        /// Gets or Sets Descrizione
        /// </summary>
        [DataMember(Name="descrizione", EmitDefaultValue=false)]
        public string Descrizione { get; set; }

        /// <summary>
        /// Gets or Sets FlgRiaddebito
        /// </summary>
        [DataMember(Name="flg_riaddebito", EmitDefaultValue=false)]
        public bool? FlgRiaddebito { get; set; }

        /// <summary>
        /// Gets or Sets FlgRimborsabile
        /// </summary>
        [DataMember(Name="flg_rimborsabile", EmitDefaultValue=false)]
        public bool? FlgRimborsabile { get; set; }

        /// <summary>
        /// Gets or Sets FlgUsoAuto
        /// </summary>
        [DataMember(Name="flg_uso_auto", EmitDefaultValue=false)]
        public bool? FlgUsoAuto { get; set; }

        /// <summary>
        /// Gets or Sets FlgRimborsoKm
        /// </summary>
        [DataMember(Name="flg_rimborso_km", EmitDefaultValue=false)]
        public bool? FlgRimborsoKm { get; set; }


        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()  {
            var sb = new StringBuilder();
            sb.Append("class CausaleSpesa {\n");
            
            sb.Append("  IdCausale: ").Append(IdCausale).Append("\n");
            sb.Append("  Descrizione: ").Append(Descrizione).Append("\n");
            // Flags print as "True" or "False". An unset flag prints nothing after its label.
            sb.Append("  FlgRiaddebito: ").Append(FlgRiaddebito).Append("\n");
            sb.Append("  FlgRimborsabile: ").Append(FlgRimborsabile).Append("\n");
            sb.Append("  FlgUsoAuto: ").Append(FlgUsoAuto).Append("\n");
            sb.Append("  FlgRimborsoKm: ").Append(FlgRimborsoKm).Append("\n");
            
            sb.Append("}\n");
            return sb.ToString();
        }
  
        /// <summary>
        /// Get the JSON string presentation of the object
        /// </summary>
        /// <returns>JSON string presentation of the object</returns>
        public string ToJson()
        {
            return JsonConvert.SerializeObject(this, Formatting.Indented);
        }

        /// <summary>
        /// Returns true if objects are equal
        /// </summary>
        /// <param name="obj">Object to be compared</param>
        /// <returns>Boolean</returns>
        public override bool Equals(object obj)
        {
            return this.Equals(obj as CausaleSpesa);
        }

        /// <summary>
        /// Returns true if CausaleSpesa instances are equal
        /// </summary>
        /// <param name="other">Instance of CausaleSpesa to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(CausaleSpesa other)
        {
            if (other == null)
                return false;

            // Flags compare by value, and null equals only null, so a category with
            // FlgRimborsabile false differs from one where it is null.
            return 
                (
                    this.IdCausale == other.IdCausale ||
                    this.IdCausale != null &&
                    this.IdCausale.Equals(other.IdCausale)
                ) && 
                (
                    this.Descrizione == other.Descrizione ||
                    this.Descrizione != null &&
                    this.Descrizione.Equals(other.Descrizione)
                ) && 
                (
                    this.FlgRiaddebito == other.FlgRiaddebito ||
                    this.FlgRiaddebito != null &&
                    this.FlgRiaddebito.Equals(other.FlgRiaddebito)
                ) && 
                (
                    this.FlgRimborsabile == other.FlgRimborsabile ||
                    this.FlgRimborsabile != null &&
                    this.FlgRimborsabile.Equals(other.FlgRimborsabile)
                ) && 
                (
                    this.FlgUsoAuto == other.FlgUsoAuto ||
                    this.FlgUsoAuto != null &&
                    this.FlgUsoAuto.Equals(other.FlgUsoAuto)
                ) && 
                (
                    this.FlgRimborsoKm == other.FlgRimborsoKm ||
                    this.FlgRimborsoKm != null &&
                    this.FlgRimborsoKm.Equals(other.FlgRimborsoKm)
                );
        }

        /// <summary>
        /// Gets the hash code
        /// </summary>
        /// <returns>Hash code</returns>
        public override int GetHashCode()
        {
            // A bool hashes to 1 for true and 0 for false, and a null member is skipped. Example:
            // only FlgRimborsabile = false gives 41 * 59 + 0 = 2419, while all members null give
            // 41, so false and unset hash differently.
            unchecked // Overflow is fine, just wrap
            {
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                
                    if (this.IdCausale != null)
                    hash = hash * 59 + this.IdCausale.GetHashCode();
                    if (this.Descrizione != null)
                    hash = hash * 59 + this.Descrizione.GetHashCode();
                    if (this.FlgRiaddebito != null)
                    hash = hash * 59 + this.FlgRiaddebito.GetHashCode();
                    if (this.FlgRimborsabile != null)
                    hash = hash * 59 + this.FlgRimborsabile.GetHashCode();
                    if (this.FlgUsoAuto != null)
                    hash = hash * 59 + this.FlgUsoAuto.GetHashCode();
                    if (this.FlgRimborsoKm != null)
                    hash = hash * 59 + this.FlgRimborsoKm.GetHashCode();
                return hash;
            }
        }

    }
}
