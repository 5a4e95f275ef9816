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
    /// SuccessCausaliSpesa
    /// </summary>
    [DataContract]
    public class SuccessCausaliSpesa : IEquatable<SuccessCausaliSpesa>
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="SuccessCausaliSpesa" /> class.
        /// </summary>
        /// <param name="IdCompany">IdCompany.</param>
        /// <param name="CausaliSpesaRisposta">CausaliSpesaRisposta.</param>
        public SuccessCausaliSpesa(int? IdCompany = default(int?), CausaliSpesa CausaliSpesaRisposta = default(CausaliSpesa))
        {
            // This reply type checks nothing, so both fields may be null.
            this.IdCompany = IdCompany;
            // The nested reply is kept by reference, not copied.
            this.CausaliSpesaRisposta = CausaliSpesaRisposta;
        }
        
        /// <summary>
        /// Gets or Sets IdCompany
        /// </summary>
        [DataMember(Name="id_company", EmitDefaultValue=false)]
        public int? IdCompany { get; set; }

        /// <summary>
        /// Gets or Sets CausaliSpesaRisposta
        /// </summary>
        [DataMember(Name="causali_spesa_risposta", EmitDefaultValue=false)]
        public CausaliSpesa CausaliSpesaRisposta { get; set; }

        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()
        {
            var sb = new StringBuilder();
            sb.Append("class SuccessCausaliSpesa {\n");
            sb.Append("  IdCompany: ").Append(IdCompany).Append("\n");
            // This appends the nested object's own ToString, so its text follows that class's
            // format. A null value adds nothing after the label.
            sb.Append("  CausaliSpesaRisposta: ").Append(CausaliSpesaRisposta).Append("\n");
            sb.Append("}\n");
            return sb.ToString();
        }
  
        /// <summary>
        /// Returns the JSON string presentation of the object
        /// </summary>
        /// <returns>JSON string presentation of the object</returns>
        public string ToJson()
        {
            // The nested object is serialized under causali_spesa_risposta using its own member
            // names, and is omitted when null.
            return JsonConvert.SerializeObject(this, Newtonsoft.Json.Formatting.Indented);
        }

        /// <summary>
        /// Returns true if objects are equal
        /// </summary>
        /// <param name="obj">Object to be compared</param>
        /// <returns>Boolean</returns>
        public override bool Equals(object obj)
        {
            return this.Equals(obj as SuccessCausaliSpesa);
        }

        /// <summary>
        /// Returns true if SuccessCausaliSpesa instances are equal
        /// </summary>
        /// <param name="other">Instance of SuccessCausaliSpesa to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(SuccessCausaliSpesa other)
        {
            if (other == null)
                return false;

            // Equality of the nested reply is whatever CausaliSpesa's Equals decides. Two nulls
            // count as equal.
            return 
                (
                    this.IdCompany == other.IdCompany ||
                    this.IdCompany != null &&
                    this.IdCompany.Equals(other.IdCompany)
                ) && 
                (
                    this.CausaliSpesaRisposta == other.CausaliSpesaRisposta ||
                    this.CausaliSpesaRisposta != null &&
                    this.CausaliSpesaRisposta.Equals(other.CausaliSpesaRisposta)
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
                // The hash uses CausaliSpesa's GetHashCode, so it stays consistent with Equals
                // only as far as that class keeps the two in line.
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                if (this.IdCompany != null)
                    hash = hash * 59 + this.IdCompany.GetHashCode();
                if (this.CausaliSpesaRisposta != null)
                    hash = hash * 59 + this.CausaliSpesaRisposta.GetHashCode();
                return hash;
            }
        }
    }
}
