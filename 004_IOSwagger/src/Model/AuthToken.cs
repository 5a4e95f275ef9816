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
    /// Login identifier and token pair. Only the two [DataMember] properties are serialized, and a
    /// null one is left out of the JSON.
    /// </summary>
    [DataContract]
    public class AuthToken :  IEquatable<AuthToken>
    {

        

        public AuthToken(string LoginId = default(string), string Token = default(string))
        {
            this.LoginId = LoginId;
            this.Token = Token;
            
        }
        
        /// <summary>
        /// Gets or Sets LoginId
        /// </summary>
        [DataMember(Name="login_id", EmitDefaultValue=false)]
        public string LoginId { get; set; }

        /// <summary>
        /// Gets or Sets Token
        /// </summary>
        [DataMember(Name="token", EmitDefaultValue=false)]
        public string Token { get; set; }


        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()  {
            var sb = new StringBuilder();
            sb.Append("class AuthToken {\n");
            
            sb.Append("  LoginId: ").Append(LoginId).Append("\n");
            sb.Append("  Token: ").Append(Token).Append("\n");
            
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
            return this.Equals(obj as AuthToken);
        }

        /// <summary>
        /// Returns true if AuthToken instances are equal
        /// </summary>
        /// <param name="other">Instance of AuthToken to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(AuthToken other)
        {
            if (other == null)
                return false;

            // LoginId and Token compare ordinally and case-sensitively. Two instances with both
            // members null are equal.
            return 
                (
                    this.LoginId == other.LoginId ||
                    this.LoginId != null &&
                    this.LoginId.Equals(other.LoginId)
                ) && 
                (
                    this.Token == other.Token ||
                    this.Token != null &&
                    this.Token.Equals(other.Token)
                );
        }

        /// <summary>
        /// Gets the hash code
        /// </summary>
        /// <returns>Hash code</returns>
        public override int GetHashCode()
        {
            // Same scheme as the other models. With both members null the result is the seed, 41,
            // and an instance holding values hashes differently once either member is set.
            unchecked // Overflow is fine, just wrap
            {
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                
                    if (this.LoginId != null)
                    hash = hash * 59 + this.LoginId.GetHashCode();
                    if (this.Token != null)
                    hash = hash * 59 + this.Token.GetHashCode();
                return hash;
            }
        }

    }
}
