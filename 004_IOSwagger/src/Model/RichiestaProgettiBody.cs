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
    /// RichiestaProgettiBody
    /// </summary>
    [DataContract]
    public class RichiestaProgettiBody : IEquatable<RichiestaProgettiBody>
    {
       /// <summary>
        /// Initializes a new instance of the <see cref="RichiestaProgettiBody" /> class.
        /// </summary>
        [JsonConstructorAttribute]
        protected RichiestaProgettiBody() { }
        /// <summary>
        /// Initializes a new instance of the <see cref="RichiestaProgettiBody" /> class.
        /// </summary>
        /// <param name="IdCompany">IdCompany (required).</param>
        public RichiestaProgettiBody(int? IdCompany = default(int?))
        {
            // to ensure "idCompany" is required (not null)
            if (IdCompany == null)
            {
                // A null company is refused here with InvalidDataException from System.IO.
                throw new InvalidDataException("IdCompany is a required property for RichiestaProgettiBody and cannot be null");
            }
            else
            {
                // This is the only place the rule holds. The protected constructor used by
                // Json.NET and the public setter both allow a null IdCompany.
                this.IdCompany = IdCompany;
            }
        }
        
        /// <summary>
        /// Gets or Sets IdCompany
        /// </summary>
        [DataMember(Name="id_company", EmitDefaultValue=false)]
        public int? IdCompany { get; set; }

        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()
        {
            var sb = new StringBuilder();
            sb.Append("class RichiestaProgettiBody {\n");
            // A null IdCompany prints as an empty value after the label.
            sb.Append("  IdCompany: ").Append(IdCompany).Append("\n");
            sb.Append("}\n");
            return sb.ToString();
        }
  
        /// <summary>
        /// Returns the JSON string presentation of the object
        /// </summary>
        /// <returns>JSON string presentation of the object</returns>
        public string ToJson()
        {
            // The body is written as {"id_company": n}. With IdCompany null the object is {},
            // because EmitDefaultValue=false drops the key.
            return JsonConvert.SerializeObject(this, Newtonsoft.Json.Formatting.Indented);
        }

        /// <summary>
        /// Returns true if objects are equal
        /// </summary>
        /// <param name="obj">Object to be compared</param>
        /// <returns>Boolean</returns>
        public override bool Equals(object obj)
        {
            return this.Equals(obj as RichiestaProgettiBody);
        }

        /// <summary>
        /// Returns true if RichiestaProgettiBody instances are equal
        /// </summary>
        /// <param name="other">Instance of RichiestaProgettiBody to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(RichiestaProgettiBody other)
        {
            if (other == null)
                return false;

            // Two bodies are equal when their IdCompany values match, with null matching only
            // null.
            return 
                (
                    this.IdCompany == other.IdCompany ||
                    this.IdCompany != null &&
                    this.IdCompany.Equals(other.IdCompany)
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
                // For example, IdCompany 12 gives 41 * 59 + 12 = 2431. A null IdCompany leaves 41.
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                if (this.IdCompany != null)
                    hash = hash * 59 + this.IdCompany.GetHashCode();
                return hash;
            }
        }
    }
}
