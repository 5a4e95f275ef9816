/*
 * Carries one record of eleven nullable properties (four int?, three DateTime?, three double? and
 * the string Valuta) between C# and JSON, each mapped to a snake_case key. Values come in through
 * the optional-parameter constructor or the public setters and are stored unchanged, with no
 * validation. ToString and ToJson render whatever is currently set. Equals and GetHashCode walk
 * the same eleven properties, so instances with equal values compare equal and hash alike.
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
    /// With DataContract on the class, only DataMember properties are serialized, under the Name
    /// given there. Json.NET honours these attributes, and EmitDefaultValue=false makes it drop any
    /// property that is still null, so an unset Importo produces no importo key at all.
    /// </summary>
    [DataContract]
    public class Anticipo :  IEquatable<Anticipo>
    {

        

        /// <summary>
        /// Every parameter defaults to null, so new Anticipo() leaves all eleven properties unset,
        /// and callers may name just the ones they need, e.g. new Anticipo(IdAnticipo: 7, Importo:
        /// 120.5).
        /// </summary>
        public Anticipo(int? IdAnticipo = default(int?), int? IdCollaboratore = default(int?), int? TipoAnticipo = default(int?), DateTime? DataRichiesta = default(DateTime?), DateTime? DataErogazione = default(DateTime?), double? Importo = default(double?), string Valuta = default(string), double? ImportoInValuta = default(double?), DateTime? DataCambio = default(DateTime?), double? Cambio = default(double?), int? IdAnticipoSaldato = default(int?))
        {
            // Parameters share the property names, so the this. prefix is what targets the
            // property; without it each parameter would be assigned to itself and the property
            // would stay null.
            this.IdAnticipo = IdAnticipo;
            this.IdCollaboratore = IdCollaboratore;
            this.TipoAnticipo = TipoAnticipo;
            this.DataRichiesta = DataRichiesta;
            this.DataErogazione = DataErogazione;
            this.Importo = Importo;
            this.Valuta = Valuta;
            this.ImportoInValuta = ImportoInValuta;
            this.DataCambio = DataCambio;
            this.Cambio = Cambio;
            this.IdAnticipoSaldato = IdAnticipoSaldato;
            
        }
        
        /// <summary>
        /// Gets or Sets IdAnticipo
        /// </summary>
        [DataMember(Name="id_anticipo", EmitDefaultValue=false)]
        public int? IdAnticipo { get; set; }

        /// <summary>
        /// Gets or Sets IdCollaboratore
        /// </summary>
        [DataMember(Name="id_collaboratore", EmitDefaultValue=false)]
        public int? IdCollaboratore { get; set; }

        /// <summary>
        /// Gets or Sets TipoAnticipo
        /// </summary>
        [DataMember(Name="tipo_anticipo", EmitDefaultValue=false)]
        public int? TipoAnticipo { get; set; }

        /// <summary>
        /// Gets or Sets DataRichiesta
        /// </summary>
        [DataMember(Name="data_richiesta", EmitDefaultValue=false)]
        public DateTime? DataRichiesta { get; set; }

        /// <summary>
        /// Gets or Sets DataErogazione
        /// </summary>
        [DataMember(Name="data_erogazione", EmitDefaultValue=false)]
        public DateTime? DataErogazione { get; set; }

        /// <summary>
        /// Gets or Sets Importo
        /// </summary>
        [DataMember(Name="importo", EmitDefaultValue=false)]
        public double? Importo { get; set; }

        /// <summary>
        /// Gets or Sets Valuta
        /// </summary>
        [DataMember(Name="valuta", EmitDefaultValue=false)]
        public string Valuta { get; set; }

        /// <summary>
        /// Gets or Sets ImportoInValuta
        /// </summary>
        [DataMember(Name="importo_in_valuta", EmitDefaultValue=false)]
        public double? ImportoInValuta { get; set; }

        /// <summary>
        /// Gets or Sets DataCambio
        /// </summary>
        [DataMember(Name="data_cambio", EmitDefaultValue=false)]
        public DateTime? DataCambio { get; set; }

        /// <summary>
        /// Gets or Sets Cambio
        /// </summary>
        [DataMember(Name="cambio", EmitDefaultValue=false)]
        public double? Cambio { get; set; }

        /// <summary>
        /// Gets or Sets IdAnticipoSaldato
        /// </summary>
        [DataMember(Name="id_anticipo_saldato", EmitDefaultValue=false)]
        public int? IdAnticipoSaldato { get; set; }


        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()  {
            var sb = new StringBuilder();
            sb.Append("class Anticipo {\n");
            
            sb.Append("  IdAnticipo: ").Append(IdAnticipo).Append("\n");
            sb.Append("  IdCollaboratore: ").Append(IdCollaboratore).Append("\n");
            sb.Append("  TipoAnticipo: ").Append(TipoAnticipo).Append("\n");
            // Append(object) formats the value with its own ToString, so dates and the double
            // amounts follow the current culture, and a null value appends nothing, leaving an
            // empty value after the label.
            sb.Append("  DataRichiesta: ").Append(DataRichiesta).Append("\n");
            sb.Append("  DataErogazione: ").Append(DataErogazione).Append("\n");
            sb.Append("  Importo: ").Append(Importo).Append("\n");
            sb.Append("  Valuta: ").Append(Valuta).Append("\n");
            sb.Append("  ImportoInValuta: ").Append(ImportoInValuta).Append("\n");
            sb.Append("  DataCambio: ").Append(DataCambio).Append("\n");
            sb.Append("  Cambio: ").Append(Cambio).Append("\n");
            sb.Append("  IdAnticipoSaldato: ").Append(IdAnticipoSaldato).Append("\n");
            
            sb.Append("}\n");
            return sb.ToString();
        }
  
        /// <summary>
        /// Get the JSON string presentation of the object
        /// </summary>
        /// <returns>JSON string presentation of the object</returns>
        public string ToJson()
        {
            // Output is indented and keyed by the DataMember names, so a record with only
            // IdAnticipo = 7 serializes to a single id_anticipo key.
            return JsonConvert.SerializeObject(this, Formatting.Indented);
        }

        /// <summary>
        /// Returns true if objects are equal
        /// </summary>
        /// <param name="obj">Object to be compared</param>
        /// <returns>Boolean</returns>
        public override bool Equals(object obj)
        {
            // The as cast yields null for a null argument or for any object that is not an
            // Anticipo, and the typed overload then returns false instead of throwing.
            return this.Equals(obj as Anticipo);
        }

        /// <summary>
        /// Returns true if Anticipo instances are equal
        /// </summary>
        /// <param name="other">Instance of Anticipo to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(Anticipo other)
        {
            // The class declares no == operator, so this is a plain reference null test.
            if (other == null)
                return false;

            // Every property pair must match. The lifted == already treats two nulls as equal and
            // null against a value as unequal; the Equals branch also lets two NaN doubles match,
            // which == alone would not. Valuta uses ordinal, case-sensitive string equality.
            // DateTime equality compares ticks and ignores Kind.
            return 
                (
                    this.IdAnticipo == other.IdAnticipo ||
                    this.IdAnticipo != null &&
                    this.IdAnticipo.Equals(other.IdAnticipo)
                ) && 
                (
                    this.IdCollaboratore == other.IdCollaboratore ||
                    this.IdCollaboratore != null &&
                    this.IdCollaboratore.Equals(other.IdCollaboratore)
                ) && 
                (
                    this.TipoAnticipo == other.TipoAnticipo ||
                    this.TipoAnticipo != null &&
                    this.TipoAnticipo.Equals(other.TipoAnticipo)
                ) && 
                (
                    this.DataRichiesta == other.DataRichiesta ||
                    this.DataRichiesta != null &&
                    this.DataRichiesta.Equals(other.DataRichiesta)
                ) && 
                (
                    this.DataErogazione == other.DataErogazione ||
                    this.DataErogazione != null &&
                    this.DataErogazione.Equals(other.DataErogazione)
                ) && 
                (
                    this.Importo == other.Importo ||
                    this.Importo != null &&
                    this.Importo.Equals(other.Importo)
                ) && 
                (
                    this.Valuta == other.Valuta ||
                    this.Valuta != null &&
                    this.Valuta.Equals(other.Valuta)
                ) && 
                (
                    this.ImportoInValuta == other.ImportoInValuta ||
                    this.ImportoInValuta != null &&
                    this.ImportoInValuta.Equals(other.ImportoInValuta)
                ) && 
                (
                    this.DataCambio == other.DataCambio ||
                    this.DataCambio != null &&
                    this.DataCambio.Equals(other.DataCambio)
                ) && 
                (
                    this.Cambio == other.Cambio ||
                    this.Cambio != null &&
                    this.Cambio.Equals(other.Cambio)
                ) && 
                (
                    this.IdAnticipoSaldato == other.IdAnticipoSaldato ||
                    this.IdAnticipoSaldato != null &&
                    this.IdAnticipoSaldato.Equals(other.IdAnticipoSaldato)
                );
        }

        /// <summary>
        /// Gets the hash code
        /// </summary>
        /// <returns>Hash code</returns>
        public override int GetHashCode()
        {
            // Repeated multiplying by 59 soon exceeds int range; unchecked makes it wrap instead
            // of throwing, even under project-wide overflow checking.
            unchecked // Overflow is fine, just wrap
            {
                // An instance with every property null hashes to this seed, 41. Each non-null
                // property folds in as hash * 59 + its hash, so with only IdAnticipo = 5 set the
                // result is 41 * 59 + 5 = 2424.
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                
                    if (this.IdAnticipo != null)
                    hash = hash * 59 + this.IdAnticipo.GetHashCode();
                    // Null properties are skipped, so an instance with only IdCollaboratore = 5
                    // also hashes to 2424; equal instances still always get equal hashes.
                    if (this.IdCollaboratore != null)
                    hash = hash * 59 + this.IdCollaboratore.GetHashCode();
                    if (this.TipoAnticipo != null)
                    hash = hash * 59 + this.TipoAnticipo.GetHashCode();
                    if (this.DataRichiesta != null)
                    hash = hash * 59 + this.DataRichiesta.GetHashCode();
                    if (this.DataErogazione != null)
                    hash = hash * 59 + this.DataErogazione.GetHashCode();
                    if (this.Importo != null)
                    hash = hash * 59 + this.Importo.GetHashCode();
                    if (this.Valuta != null)
                    hash = hash * 59 + this.Valuta.GetHashCode();
                    if (this.ImportoInValuta != null)
                    hash = hash * 59 + this.ImportoInValuta.GetHashCode();
                    if (this.DataCambio != null)
                    hash = hash * 59 + this.DataCambio.GetHashCode();
                    if (this.Cambio != null)
                    hash = hash * 59 + this.Cambio.GetHashCode();
                    // All properties have public setters, so changing any of them changes this
                    // hash; an instance must not be modified while it is a key in a hashed
                    // collection, or lookups will miss it.
                    if (this.IdAnticipoSaldato != null)
                    hash = hash * 59 + this.IdAnticipoSaldato.GetHashCode();
                // The hash covers the same eleven properties that Equals compares.
                return hash;
            }
        }

    }
}
