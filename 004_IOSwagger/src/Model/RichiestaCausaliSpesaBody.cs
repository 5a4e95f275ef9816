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
    /// RichiestaCausaliSpesaBody
    /// </summary>
    [DataContract]
    public class RichiestaCausaliSpesaBody : IEquatable<RichiestaCausaliSpesaBody>
    {
       /// <summary>
        /// Initializes a new instance of the <see cref="RichiestaCausaliSpesaBody" /> class.
        /// </summary>
        [JsonConstructorAttribute]
        protected RichiestaCausaliSpesaBody() { }
        /// <summary>
        /// Initializes a new instance of the <see cref="RichiestaCausaliSpesaBody" /> class.
        /// </summary>
        /// <param name="IdCompany">IdCompany (required).</param>
        public RichiestaCausaliSpesaBody(int? IdCompany = default(int?))
        {
            // to ensure "idCompany" is required (not null)
            if (IdCompany == null)
            {
                // This is InvalidDataException from System.IO, not an argument exception, so
                // callers catching ArgumentException will not see it.
                throw new InvalidDataException("IdCompany is a required property for RichiestaCausaliSpesaBody and cannot be null");
            }
            else
            {
                // The null check runs only in this constructor. Json.NET builds instances through
                // the protected parameterless constructor, and the setter is public, so IdCompany
                // can still end up null.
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
            sb.Append("class RichiestaCausaliSpesaBody {\n");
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
            // A null IdCompany is left out of the JSON under id_company because of
            // EmitDefaultValue=false. Zero is not the default of int?, so 0 is still written.
            return JsonConvert.SerializeObject(this, Newtonsoft.Json.Formatting.Indented);
        }

        /// <summary>
        /// Returns true if objects are equal
        /// </summary>
        /// <param name="obj">Object to be compared</param>
        /// <returns>Boolean</returns>
        public override bool Equals(object obj)
        {
            return this.Equals(obj as RichiestaCausaliSpesaBody);
        }

        /// <summary>
        /// Returns true if RichiestaCausaliSpesaBody instances are equal
        /// </summary>
        /// <param name="other">Instance of RichiestaCausaliSpesaBody to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(RichiestaCausaliSpesaBody other)
        {
            if (other == null)
                return false;

            // The lifted == on int? already treats two nulls as equal and a value against null as
            // unequal.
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
                // For example, IdCompany 5 gives 41 * 59 + 5 = 2424, since an int hashes to
                // itself. A null IdCompany leaves 41.
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                if (this.IdCompany != null)
                    hash = hash * 59 + this.IdCompany.GetHashCode();
                return hash;
            }
        }
    }
}
