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
    /// ResponseRichiestaProgettiInfoSuccess
    /// </summary>
    [DataContract]
    public class ResponseRichiestaProgettiInfoSuccess : IEquatable<ResponseRichiestaProgettiInfoSuccess>
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="ResponseRichiestaProgettiInfoSuccess" /> class.
        /// </summary>
        /// <param name="ProgettiRisposta">ProgettiRisposta.</param>
        public ResponseRichiestaProgettiInfoSuccess(List<Progetto> ProgettiRisposta = default(List<Progetto>))
        {
            // The list is kept by reference, so later changes the caller makes to it show up here.
            // A null list stays null and is left out of the JSON.
            this.ProgettiRisposta = ProgettiRisposta;
        }
        
        /// <summary>
        /// Gets or Sets ProgettiRisposta
        /// </summary>
        [DataMember(Name="progetti_risposta", EmitDefaultValue=false)]
        public List<Progetto> ProgettiRisposta { get; set; }

        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()
        {
            var sb = new StringBuilder();
            sb.Append("class ResponseRichiestaProgettiInfoSuccess {\n");
            // Appending a List prints its type name, not the projects it holds.
            sb.Append("  ProgettiRisposta: ").Append(ProgettiRisposta).Append("\n");
            sb.Append("}\n");
            return sb.ToString();
        }
  
        /// <summary>
        /// Returns the JSON string presentation of the object
        /// </summary>
        /// <returns>JSON string presentation of the object</returns>
        public string ToJson()
        {
            // Json.NET uses the DataMember name, so the key is progetti_risposta.
            // EmitDefaultValue=false drops the key when the list is null, but an empty list is
            // still written as [].
            return JsonConvert.SerializeObject(this, Newtonsoft.Json.Formatting.Indented);
        }

        /// <summary>
        /// Returns true if objects are equal
        /// </summary>
        /// <param name="obj">Object to be compared</param>
        /// <returns>Boolean</returns>
        public override bool Equals(object obj)
        {
            return this.Equals(obj as ResponseRichiestaProgettiInfoSuccess);
        }

        /// <summary>
        /// Returns true if ResponseRichiestaProgettiInfoSuccess instances are equal
        /// </summary>
        /// <param name="other">Instance of ResponseRichiestaProgettiInfoSuccess to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(ResponseRichiestaProgettiInfoSuccess other)
        {
            if (other == null)
                return false;

            // Two null lists count as equal, but a null list and an empty one do not. Otherwise
            // the lists must match element by element, in the same order, using Progetto's Equals.
            return 
                (
                    this.ProgettiRisposta == other.ProgettiRisposta ||
                    this.ProgettiRisposta != null &&
                    other.ProgettiRisposta != null &&
                    this.ProgettiRisposta.SequenceEqual(other.ProgettiRisposta)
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
                // With no list the hash stays 41; otherwise it is 41 * 59 plus the list's length,
                // so equal lists hash alike.
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                if (this.ProgettiRisposta != null)
                    hash = hash * 59 + this.ProgettiRisposta.Count;
                return hash;
            }
        }
    }
}
