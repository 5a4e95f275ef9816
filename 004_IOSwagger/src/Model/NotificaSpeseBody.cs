using System;
using System.Linq;
using System.IO;
using System.Text;
using System.Collections.Generic;
using System.Runtime.Serialization;
using RestSharp;
using IO.Swagger.Client;
using IO.Swagger.Model;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{ 
    /// <summary>
    /// Request body for expense notifications: an optional company id and the required list, sent
    /// as id_company and notifica_nota_spese. A null IdCompany is left out of the JSON. The
    /// protected constructor is used by the JSON deserialiser and skips the null check.
    /// </summary>
    [DataContract]
    public class NotificaSpeseBody : IEquatable<NotificaSpeseBody>
    {

        /// <summary>
        /// Initializes a new instance of the <see cref="NotificaSpeseBody" /> class.
        /// </summary>
        [JsonConstructorAttribute]
        protected NotificaSpeseBody() { }

        /// <summary>
        /// Initializes a new instance of the <see cref="NotificaSpeseBody" /> class.
        /// </summary>
        /// <param name="IdCompany">IdCompany.</param>
        /// <param name="NotificaNotaSpese">NotificaNotaSpese (required).</param>
        public NotificaSpeseBody(int? IdCompany = null, List<OerequestDataIntegrationnotificaNotaSpeseJsonNotificaNotaSpese> NotificaNotaSpese = null)
        {
            // to ensure "NotificaNotaSpese" is required (not null)
            if (NotificaNotaSpese == null)
            {
                // Only null is rejected. An empty list passes and is sent as an empty JSON array.
                throw new InvalidDataException("NotificaNotaSpese is a required property for NotificaSpeseBody and cannot be null");
            }
            else
            {
                // The list reference is stored as given, so entries the caller adds or removes
                // later appear in this body.
                this.NotificaNotaSpese = NotificaNotaSpese;
            }
            this.IdCompany = IdCompany;
        }

        /// <summary>
        /// Gets or Sets IdCompany
        /// </summary>
        [DataMember(Name="id_company", EmitDefaultValue=false)]
        public int? IdCompany { get; set; }

        /// <summary>
        /// Gets or Sets NotificaNotaSpese
        /// </summary>
        [DataMember(Name="notifica_nota_spese", EmitDefaultValue=false)]
        public List<OerequestDataIntegrationnotificaNotaSpeseJsonNotificaNotaSpese> NotificaNotaSpese { get; set; }

        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()
        {
            var sb = new StringBuilder();
            sb.Append("class NotificaSpeseBody {\n");
            sb.Append("  IdCompany: ").Append(IdCompany).Append("\n");
            // List<T> does not override ToString, so this line prints the list's type name rather
            // than its entries.
            sb.Append("  NotificaNotaSpese: ").Append(NotificaNotaSpese).Append("\n");
            sb.Append("}\n");
            return sb.ToString();
        }
  
        /// <summary>
        /// Returns the JSON string presentation of the object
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
            return this.Equals(obj as NotificaSpeseBody);
        }

        /// <summary>
        /// Returns true if NotificaSpeseBody instances are equal
        /// </summary>
        /// <param name="other">Instance of NotificaSpeseBody to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(NotificaSpeseBody other)
        {
            if (other == null)
                return false;

            // The lists are compared element by element, in order, using each element's Equals.
            // The same entries in a different order make the bodies unequal. The same list
            // instance on both sides matches through == before any element is compared.
            return 
                (
                    this.IdCompany == other.IdCompany ||
                    this.IdCompany != null &&
                    this.IdCompany.Equals(other.IdCompany)
                ) && 
                (
                    this.NotificaNotaSpese == other.NotificaNotaSpese ||
                    this.NotificaNotaSpese != null &&
                    other.NotificaNotaSpese != null &&
                    this.NotificaNotaSpese.SequenceEqual(other.NotificaNotaSpese)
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
                // Seed 41, multiplied by 59 and offset by each non-null field's hash; the list
                // counts by its length, so equal lists hash alike. With IdCompany = 3 and no
                // list: 41 * 59 + 3 = 2422.
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                    if (this.IdCompany != null)
                    hash = hash * 59 + this.IdCompany.GetHashCode();
                    if (this.NotificaNotaSpese != null)
                    hash = hash * 59 + this.NotificaNotaSpese.Count;
                return hash;
            }
        }
    }

}
