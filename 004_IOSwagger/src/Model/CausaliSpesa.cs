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
    /// List of expense categories. Because it derives from List&lt;CausaleSpesa&gt;, Json.NET reads
    /// and writes it as a JSON array of CausaleSpesa objects, not as an object with members.
    /// </summary>
    [DataContract]
    public class CausaliSpesa : List<CausaleSpesa>,  IEquatable<CausaliSpesa>
    { 
        

        /// <summary>
        /// Tells Json.NET to use this parameterless constructor to create the list before it adds
        /// the deserialized items.
        /// </summary>
        [Newtonsoft.Json.JsonConstructorAttribute]
        public CausaliSpesa() { }



        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()  {
            var sb = new StringBuilder();
            sb.Append("class CausaliSpesa {\n");
            
            
            
            
            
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
            return this.Equals(obj as CausaliSpesa);
        }

        /// <summary>
        /// Returns true if CausaliSpesa instances are equal
        /// </summary>
        /// <param name="other">Instance of CausaliSpesa to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(CausaliSpesa other)
        {
            if (other == null)
                return false;

            return false;
        }

        /// <summary>
        /// Gets the hash code
        /// </summary>
        /// <returns>Hash code</returns>
        public override int GetHashCode()
        {
            unchecked // Overflow is fine, just wrap
            {
                int hash = 41;
                return hash;
            }
        }
    }
}
