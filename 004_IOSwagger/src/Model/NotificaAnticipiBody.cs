using System;
using System.Linq;
using System.IO;
using System.Text;
using System.Runtime.Serialization;
using RestSharp;
using IO.Swagger.Client;
using IO.Swagger.Model;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{ 
    /// <summary>
    /// Request body wrapping one RichiestaNotificaAnticipi under the JSON key notifica_anticipi.
    /// The protected parameterless constructor lets the JSON deserialiser create instances without
    /// going through the null check below. A body read from JSON can therefore hold a null request.
    /// </summary>
    [DataContract]
    public class NotificaAnticipiBody : IEquatable<NotificaAnticipiBody>
    {

        /// <summary>
        /// Initializes a new instance of the <see cref="NotificaAnticipiBody" /> class.
        /// </summary>
        [JsonConstructorAttribute]
        protected NotificaAnticipiBody() { }

        /// <summary>
        /// Initializes a new instance of the <see cref="NotificaAnticipiBody" /> class.
        /// </summary>
        /// <param name="NotificaAnticipi">NotificaAnticipi (required).</param>
        public NotificaAnticipiBody(RichiestaNotificaAnticipi NotificaAnticipi = null)
        {
            // to ensure "NotificaAnticipi" is required (not null)
            if (NotificaAnticipi == null)
            {
                // The argument has a default of null, yet leaving it out always ends here, so
                // callers must pass a value. InvalidDataException comes from System.IO.
                throw new InvalidDataException("NotificaAnticipi is a required property for NotificaAnticipiBody and cannot be null");
            }
            else
            {
                this.NotificaAnticipi = NotificaAnticipi;
            }
        }

        /// <summary>
        /// Gets or Sets NotificaAnticipi
        /// </summary>
        [DataMember(Name="notifica_anticipi", EmitDefaultValue=false)]
        public RichiestaNotificaAnticipi NotificaAnticipi { get; set; }

        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()
        {
            var sb = new StringBuilder();
            sb.Append("class NotificaAnticipiBody {\n");
            sb.Append("  NotificaAnticipi: ").Append(NotificaAnticipi).Append("\n");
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
            return this.Equals(obj as NotificaAnticipiBody);
        }

        /// <summary>
        /// Returns true if NotificaAnticipiBody instances are equal
        /// </summary>
        /// <param name="other">Instance of NotificaAnticipiBody to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(NotificaAnticipiBody other)
        {
            if (other == null)
                return false;

            // The same instance, or null on both sides, counts as equal. Otherwise the comparison
            // is left to RichiestaNotificaAnticipi.Equals.
            return 
                (
                    this.NotificaAnticipi == other.NotificaAnticipi ||
                    this.NotificaAnticipi != null &&
                    this.NotificaAnticipi.Equals(other.NotificaAnticipi)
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
                // With no wrapped request the hash is the seed 41.
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                    if (this.NotificaAnticipi != null)
                    hash = hash * 59 + this.NotificaAnticipi.GetHashCode();
                return hash;
            }
        }
    }

}
