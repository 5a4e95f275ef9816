using System;
using System.Linq;
using System.IO;
using System.Text;
using System.Runtime.Serialization;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using System.ComponentModel.DataAnnotations;

namespace IO.Swagger.Model
{ 
    /// <summary>
    /// RichiestaCollaboratoriBody
    /// </summary>
    [DataContract]
    public class RichiestaCollaboratoriBody : IEquatable<RichiestaCollaboratoriBody>
    {
       /// <summary>
        /// Initializes a new instance of the <see cref="RichiestaCollaboratoriBody" /> class.
        /// </summary>
        [JsonConstructorAttribute]
        protected RichiestaCollaboratoriBody() { }
        /// <summary>
        /// Initializes a new instance of the <see cref="RichiestaCollaboratoriBody" /> class.
        /// </summary>
        /// <param name="IdCompany">IdCompany (required).</param>
        /// <param name="IdCollaboratore">IdCollaboratore.</param>
        public RichiestaCollaboratoriBody(int? IdCompany = default(int?), int? IdCollaboratore = default(int?))
        {
            // to ensure "idCompany" is required (not null)
            if (IdCompany == null)
            {
                // The constructor rejects a null company with System.IO's InvalidDataException
                // before any field is set.
                throw new InvalidDataException("IdCompany is a required property for RichiestaCollaboratoriBody and cannot be null");
            }
            else
            {
                // Only this constructor enforces the rule. Deserialization through the protected
                // constructor, or the public setter, can still leave IdCompany null.
                this.IdCompany = IdCompany;
            }
            // IdCollaboratore is optional and is stored unchecked. Left null, it is omitted from
            // the JSON.
            this.IdCollaboratore = IdCollaboratore;
        }
        
        /// <summary>
        /// Gets or Sets IdCompany
        /// </summary>
        [DataMember(Name="id_company", EmitDefaultValue=false)]
        public int? IdCompany { get; set; }

        /// <summary>
        /// Gets or Sets IdCollaboratore
        /// </summary>
        [DataMember(Name="id_collaboratore", EmitDefaultValue=false)]
        public int? IdCollaboratore { get; set; }

        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()
        {
            var sb = new StringBuilder();
            sb.Append("class RichiestaCollaboratoriBody {\n");
            sb.Append("  IdCompany: ").Append(IdCompany).Append("\n");
            sb.Append("  IdCollaboratore: ").Append(IdCollaboratore).Append("\n");
            sb.Append("}\n");
            return sb.ToString();
        }
  
        /// <summary>
        /// Returns the JSON string presentation of the object
        /// </summary>
        /// <returns>JSON string presentation of the object</returns>
        public string ToJson()
        {
            // The keys are id_company and id_collaboratore, and each is dropped when null.
            return JsonConvert.SerializeObject(this, Newtonsoft.Json.Formatting.Indented);
        }

        /// <summary>
        /// Returns true if objects are equal
        /// </summary>
        /// <param name="obj">Object to be compared</param>
        /// <returns>Boolean</returns>
        public override bool Equals(object obj)
        {
            return this.Equals(obj as RichiestaCollaboratoriBody);
        }

        /// <summary>
        /// Returns true if RichiestaCollaboratoriBody instances are equal
        /// </summary>
        /// <param name="other">Instance of RichiestaCollaboratoriBody to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(RichiestaCollaboratoriBody other)
        {
            if (other == null)
                return false;

            // Both fields must match. Two nulls count as equal for each field, and a value against
            // null does not.
            return 
                (
                    this.IdCompany == other.IdCompany ||
                    this.IdCompany != null &&
                    this.IdCompany.Equals(other.IdCompany)
                ) && 
                (
                    this.IdCollaboratore == other.IdCollaboratore ||
                    this.IdCollaboratore != null &&
                    this.IdCollaboratore.Equals(other.IdCollaboratore)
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
                // For example, IdCompany 5 with IdCollaboratore 7 gives (41 * 59 + 5) * 59 + 7 =
                // 143023. With IdCollaboratore null the result is 2424.
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                if (this.IdCompany != null)
                    hash = hash * 59 + this.IdCompany.GetHashCode();
                // Because each step multiplies before adding, swapping the two values changes the
                // hash.
                if (this.IdCollaboratore != null)
                    hash = hash * 59 + this.IdCollaboratore.GetHashCode();
                return hash;
            }
        }
    }
}
