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
    /// Response wrapper whose JSON form has a single "success" member. When Success is null that
    /// member is omitted, and the instance serializes as an empty object.
    /// </summary>
    [DataContract]
    public class InfoCausaliSpesa :  IEquatable<InfoCausaliSpesa>
    {

        

        public InfoCausaliSpesa(SuccessCausaliSpesa Success = default(SuccessCausaliSpesa))
        {
            this.Success = Success;
            
        }
        
        /// <summary>
        /// Gets or Sets Success
        /// </summary>
        [DataMember(Name="success", EmitDefaultValue=false)]
        public SuccessCausaliSpesa Success { get; set; }


        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()  {
            var sb = new StringBuilder();
            sb.Append("class InfoCausaliSpesa {\n");
            
            sb.Append("  Success: ").Append(Success).Append("\n");
            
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
            return this.Equals(obj as InfoCausaliSpesa);
        }

        /// <summary>
        /// Returns true if InfoCausaliSpesa instances are equal
        /// </summary>
        /// <param name="other">Instance of InfoCausaliSpesa to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(InfoCausaliSpesa other)
        {
            if (other == null)
                return false;

            // Equality of the wrapped value is decided by SuccessCausaliSpesa's own Equals. Both
            // sides null counts as equal.
            return 
                (
                    this.Success == other.Success ||
                    this.Success != null &&
                    this.Success.Equals(other.Success)
                );
        }

        /// <summary>
        /// Gets the hash code
        /// </summary>
        /// <returns>Hash code</returns>
        public override int GetHashCode()
        {
            // The hash comes from SuccessCausaliSpesa's GetHashCode combined with the seed, or is
            // just 41 when Success is null.
            unchecked // Overflow is fine, just wrap
            {
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                
                    if (this.Success != null)
                    hash = hash * 59 + this.Success.GetHashCode();
                return hash;
            }
        }

    }
}
