/*
 * Carries one record of five nullable properties, two int? and three strings, between C# and JSON
 * under snake_case keys, including the id_collaboratore key that Anticipo also uses. Values from
 * the constructor or the setters are stored unchanged. ToString and ToJson render them, and Equals
 * and GetHashCode both cover all five, so value-equal instances act as one key.
 */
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
    /// Only DataMember properties are serialized, under their Name; with EmitDefaultValue=false a
    /// null CentroDiCosto is left out of the JSON, while an empty string is still written.
    /// </summary>
    [DataContract]
    public class Collaboratore :  IEquatable<Collaboratore>
    {

        

        /// <summary>
        /// All parameters default to null, so callers may pass any subset by name, e.g. new
        /// Collaboratore(IdCollaboratore: 3).
        /// </summary>
        public Collaboratore(int? IdCollaboratore = default(int?), int? IdAuCollaboratore = default(int?), string DenominazioneEstesa = default(string), string CentroDiCosto = default(string), string IdCollaboratoreAmministrazione = default(string))
        {
            // this. is required because each parameter has the same name as its property.
            this.IdCollaboratore = IdCollaboratore;
            this.IdAuCollaboratore = IdAuCollaboratore;
            this.DenominazioneEstesa = DenominazioneEstesa;
            this.CentroDiCosto = CentroDiCosto;
            this.IdCollaboratoreAmministrazione = IdCollaboratoreAmministrazione;
            
        }
        
        /// <summary>
        /// Gets or Sets IdCollaboratore
        /// </summary>
        [DataMember(Name="id_collaboratore", EmitDefaultValue=false)]
        public int? IdCollaboratore { get; set; }

        /// <summary>
        /// Gets or Sets IdAuCollaboratore
        /// </summary>
        [DataMember(Name="id_au_collaboratore", EmitDefaultValue=false)]
        public int? IdAuCollaboratore { get; set; }

        /// <summary>
        /// Gets or Sets DenominazioneEstesa
        /// </summary>
        [DataMember(Name="denominazione_estesa", EmitDefaultValue=false)]
        public string DenominazioneEstesa { get; set; }

        /// <summary>
        /// Gets or Sets CentroDiCosto
        /// </summary>
        [DataMember(Name="centro_di_costo", EmitDefaultValue=false)]
        public string CentroDiCosto { get; set; }

        /// <summary>
        /// Gets or Sets IdCollaboratoreAmministrazione
        /// </summary>
        [DataMember(Name="id_collaboratore_amministrazione", EmitDefaultValue=false)]
        public string IdCollaboratoreAmministrazione { get; set; }


        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()  {
            var sb = new StringBuilder();
            sb.Append("class Collaboratore {\n");
            
            // A null property appends nothing, so an unset IdCollaboratore prints its label with
            // an empty value.
            sb.Append("  IdCollaboratore: ").Append(IdCollaboratore).Append("\n");
            sb.Append("  IdAuCollaboratore: ").Append(IdAuCollaboratore).Append("\n");
            sb.Append("  DenominazioneEstesa: ").Append(DenominazioneEstesa).Append("\n");
            sb.Append("  CentroDiCosto: ").Append(CentroDiCosto).Append("\n");
            sb.Append("  IdCollaboratoreAmministrazione: ").Append(IdCollaboratoreAmministrazione).Append("\n");
            
            sb.Append("}\n");
            return sb.ToString();
        }
  
        /// <summary>
        /// Get the JSON string presentation of the object
        /// </summary>
        /// <returns>JSON string presentation of the object</returns>
        public string ToJson()
        {
            // Keys come from the DataMember names, and null properties are omitted.
            return JsonConvert.SerializeObject(this, Formatting.Indented);
        }

        /// <summary>
        /// Returns true if objects are equal
        /// </summary>
        /// <param name="obj">Object to be compared</param>
        /// <returns>Boolean</returns>
        public override bool Equals(object obj)
        {
            // null and any non-Collaboratore become null through as and compare unequal.
            return this.Equals(obj as Collaboratore);
        }

        /// <summary>
        /// Returns true if Collaboratore instances are equal
        /// </summary>
        /// <param name="other">Instance of Collaboratore to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(Collaboratore other)
        {
            if (other == null)
                return false;

            // Strings compare ordinally and case-sensitively; IdCollaboratoreAmministrazione is
            // text, so '0042' and '42' differ, while the int? IdCollaboratore compares
            // numerically. Two nulls are equal, but null and an empty string are not.
            return 
                (
                    this.IdCollaboratore == other.IdCollaboratore ||
                    this.IdCollaboratore != null &&
                    this.IdCollaboratore.Equals(other.IdCollaboratore)
                ) && 
                (
                    this.IdAuCollaboratore == other.IdAuCollaboratore ||
                    this.IdAuCollaboratore != null &&
                    this.IdAuCollaboratore.Equals(other.IdAuCollaboratore)
                ) && 
                (
                    this.DenominazioneEstesa == other.DenominazioneEstesa ||
                    this.DenominazioneEstesa != null &&
                    this.DenominazioneEstesa.Equals(other.DenominazioneEstesa)
                ) && 
                (
                    this.CentroDiCosto == other.CentroDiCosto ||
                    this.CentroDiCosto != null &&
                    this.CentroDiCosto.Equals(other.CentroDiCosto)
                ) && 
                (
                    this.IdCollaboratoreAmministrazione == other.IdCollaboratoreAmministrazione ||
                    this.IdCollaboratoreAmministrazione != null &&
                    this.IdCollaboratoreAmministrazione.Equals(other.IdCollaboratoreAmministrazione)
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
                // With every property null the result is 41; with only IdCollaboratore = 3 set it
                // is 41 * 59 + 3 = 2422.
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                
                    if (this.IdCollaboratore != null)
                    hash = hash * 59 + this.IdCollaboratore.GetHashCode();
                    if (this.IdAuCollaboratore != null)
                    hash = hash * 59 + this.IdAuCollaboratore.GetHashCode();
                    // String hashes depend on content, in line with the ordinal comparison in
                    // Equals.
                    if (this.DenominazioneEstesa != null)
                    hash = hash * 59 + this.DenominazioneEstesa.GetHashCode();
                    if (this.CentroDiCosto != null)
                    hash = hash * 59 + this.CentroDiCosto.GetHashCode();
                    if (this.IdCollaboratoreAmministrazione != null)
                    hash = hash * 59 + this.IdCollaboratoreAmministrazione.GetHashCode();
                // The hash changes whenever any property is set, so an instance must not be
                // modified while it is a key in a hashed collection.
                return hash;
            }
        }

    }
}
