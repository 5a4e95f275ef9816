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
    /// RichiestaNotaSpeseBody
    /// </summary>
    [DataContract]
    public class RichiestaNotaSpeseBody : IEquatable<RichiestaNotaSpeseBody>
    {
       /// <summary>
        /// Initializes a new instance of the <see cref="RichiestaNotaSpeseBody" /> class.
        /// </summary>
        [JsonConstructorAttribute]
        protected RichiestaNotaSpeseBody() { }
        /// <summary>
        /// Initializes a new instance of the <see cref="RichiestaNotaSpeseBody" /> class.
        /// </summary>
        /// <param name="IdCompany">IdCompany (required).</param>
        /// <param name="IdCollaboratore">IdCollaboratore.</param>
        /// <param name="DaDataSpesa">DaDataSpesa.</param>
        /// <param name="ADataSpesa">ADataSpesa.</param>
        public RichiestaNotaSpeseBody(int? IdCompany = default(int?), int? IdCollaboratore = default(int?), DateTime? DaDataSpesa = default(DateTime?), DateTime? ADataSpesa = default(DateTime?))
        {
            // to ensure "idCompany" is required (not null)
            if (IdCompany == null)
            {
                // A missing company stops construction here with InvalidDataException.
                throw new InvalidDataException("IdCompany is a required property for RichiestaNotaSpeseBody and cannot be null");
            }
            else
            {
                // The check guards only this constructor. The Json.NET constructor and the public
                // setters can leave IdCompany null.
                this.IdCompany = IdCompany;
            }
            // Every filter after the company is optional and stored as given. A null value is left
            // out of the JSON.
            this.IdCollaboratore = IdCollaboratore;
            // The date range is not validated: either end may be null, DaDataSpesa may come after
            // ADataSpesa, and any time of day is kept.
            this.DaDataSpesa = DaDataSpesa;
            this.ADataSpesa = ADataSpesa;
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
        /// Gets or Sets DaDataSpesa
        /// </summary>
        [DataMember(Name="da_data_spesa", EmitDefaultValue=false)]
        public DateTime? DaDataSpesa { get; set; }

        /// <summary>
        /// Gets or Sets ADataSpesa
        /// </summary>
        [DataMember(Name="a_data_spesa", EmitDefaultValue=false)]
        public DateTime? ADataSpesa { get; set; }

        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()
        {
            var sb = new StringBuilder();
            sb.Append("class RichiestaNotaSpeseBody {\n");
            sb.Append("  IdCompany: ").Append(IdCompany).Append("\n");
            sb.Append("  IdCollaboratore: ").Append(IdCollaboratore).Append("\n");
            // A DateTime? is printed with the current culture's date format, so this text can
            // differ between machines.
            sb.Append("  DaDataSpesa: ").Append(DaDataSpesa).Append("\n");
            sb.Append("  ADataSpesa: ").Append(ADataSpesa).Append("\n");
            sb.Append("}\n");
            return sb.ToString();
        }
  
        /// <summary>
        /// Returns the JSON string presentation of the object
        /// </summary>
        /// <returns>JSON string presentation of the object</returns>
        public string ToJson()
        {
            // Json.NET writes dates in ISO 8601 form by default. It adds an offset or Z only when
            // the value's Kind is Local or Utc, and writes no zone for Unspecified.
            return JsonConvert.SerializeObject(this, Newtonsoft.Json.Formatting.Indented);
        }

        /// <summary>
        /// Returns true if objects are equal
        /// </summary>
        /// <param name="obj">Object to be compared</param>
        /// <returns>Boolean</returns>
        public override bool Equals(object obj)
        {
            return this.Equals(obj as RichiestaNotaSpeseBody);
        }

        /// <summary>
        /// Returns true if RichiestaNotaSpeseBody instances are equal
        /// </summary>
        /// <param name="other">Instance of RichiestaNotaSpeseBody to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(RichiestaNotaSpeseBody other)
        {
            if (other == null)
                return false;

            // DateTime equality compares ticks and ignores Kind, so a Local and a Utc value with
            // the same ticks count as equal. Each of the four fields must match, with null
            // matching only null.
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
                ) && 
                (
                    this.DaDataSpesa == other.DaDataSpesa ||
                    this.DaDataSpesa != null &&
                    this.DaDataSpesa.Equals(other.DaDataSpesa)
                ) && 
                (
                    this.ADataSpesa == other.ADataSpesa ||
                    this.ADataSpesa != null &&
                    this.ADataSpesa.Equals(other.ADataSpesa)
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
                // A null field is skipped rather than hashed, so only the fields that are set feed
                // the hash. Each one multiplies the running value by 59 before its own hash is
                // added, wrapping on overflow.
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                if (this.IdCompany != null)
                    hash = hash * 59 + this.IdCompany.GetHashCode();
                if (this.IdCollaboratore != null)
                    hash = hash * 59 + this.IdCollaboratore.GetHashCode();
                if (this.DaDataSpesa != null)
                    hash = hash * 59 + this.DaDataSpesa.GetHashCode();
                if (this.ADataSpesa != null)
                    hash = hash * 59 + this.ADataSpesa.GetHashCode();
                return hash;
            }
        }
    }
}
