/*
 * Holds one expense record as a flat set of 31 nullable values, converted to and from JSON through
 * Newtonsoft.Json using the snake_case names in its DataMember attributes. The constructor only
 * copies its arguments into properties that stay publicly settable, so nothing here checks any
 * field or links one field to another. ToString gives a readable dump under the C# property names,
 * while ToJson gives the wire form under the DataMember names. Equals and GetHashCode go over the
 * same fields in the same order, so two records with equal field values count as one key in
 * dictionaries and sets.
 */
using System;
using System.Linq;
using System.Text;
using System.Runtime.Serialization;
using RestSharp;
using IO.Swagger.Client;
using IO.Swagger.Model;
using Newtonsoft.Json;

namespace IO.Swagger.Model
{ 
    /// <summary>
    /// Newtonsoft.Json honours DataContract as opt-in, so only members marked DataMember are
    /// written or read, each under its Name; EmitDefaultValue=false leaves a property out of the
    /// JSON while it is null, so new NotaSpese().ToJson() gives an empty object, "{}".
    /// </summary>
    [DataContract]
    public class NotaSpese : IEquatable<NotaSpese>
    {

        /// <summary>
        /// Initializes a new instance of the <see cref="NotaSpese" /> class.
        /// </summary>
        /// <param name="IdSpesa">IdSpesa.</param>
        /// <param name="IdCollaboratore">IdCollaboratore.</param>
        /// <param name="IdCausale">IdCausale.</param>
        /// <param name="Descrizione">Descrizione.</param>
        /// <param name="DataSpesa">DataSpesa.</param>
        /// <param name="Importo">Importo.</param>
        /// <param name="Valuta">Valuta.</param>
        /// <param name="ImportoInValuta">ImportoInValuta.</param>
        /// <param name="DataCambio">DataCambio.</param>
        /// <param name="Cambio">Cambio.</param>
        /// <param name="Km">Km.</param>
        /// <param name="RimborsoKm">RimborsoKm.</param>
        /// <param name="FlgFatturaSocieta">FlgFatturaSocieta.</param>
        /// <param name="FlgSpesaIndeducibile">FlgSpesaIndeducibile.</param>
        /// <param name="FlgSpesaRappresentanza">FlgSpesaRappresentanza.</param>
        /// <param name="IdProgetto">IdProgetto.</param>
        /// <param name="IdNodo">IdNodo.</param>
        /// <param name="IdAttivita">IdAttivita.</param>
        /// <param name="IdAnticipoCollegato">IdAnticipoCollegato.</param>
        /// <param name="ImportoAnticipoUtilizzato">ImportoAnticipoUtilizzato.</param>
        /// <param name="FlgRimborsabile">FlgRimborsabile.</param>
        /// <param name="CodCommessaExt">CodCommessaExt.</param>
        /// <param name="DescCommessaExt">DescCommessaExt.</param>
        /// <param name="CodPrjExt">CodPrjExt.</param>
        /// <param name="DescPrjExt">DescPrjExt.</param>
        /// <param name="IdIncarico">IdIncarico.</param>
        /// <param name="CentroDiCosto">CentroDiCosto.</param>
        /// <param name="TargaAuto">TargaAuto.</param>
        /// <param name="TipoPagamento">TipoPagamento.</param>
        /// <param name="DescPagamento">DescPagamento.</param>
        /// <param name="Trasferta">Trasferta.</param>
        public NotaSpese(int? IdSpesa = null, int? IdCollaboratore = null, int? IdCausale = null, string Descrizione = null, DateTime? DataSpesa = null, double? Importo = null, string Valuta = null, double? ImportoInValuta = null, DateTime? DataCambio = null, double? Cambio = null, int? Km = null, double? RimborsoKm = null, bool? FlgFatturaSocieta = null, bool? FlgSpesaIndeducibile = null, bool? FlgSpesaRappresentanza = null, int? IdProgetto = null, int? IdNodo = null, int? IdAttivita = null, int? IdAnticipoCollegato = null, double? ImportoAnticipoUtilizzato = null, bool? FlgRimborsabile = null, string CodCommessaExt = null, string DescCommessaExt = null, string CodPrjExt = null, string DescPrjExt = null, int? IdIncarico = null, string CentroDiCosto = null, string TargaAuto = null, string TipoPagamento = null, string DescPagamento = null, string Trasferta = null)
        {
            // Every parameter is optional and defaults to null, and each one is stored as given
            // with no check, so callers can name just the fields they need, as in new
            // NotaSpese(IdSpesa: 7, Importo: 12.5), and every other property stays null and is
            // left out of the JSON.
            this.IdSpesa = IdSpesa;
            this.IdCollaboratore = IdCollaboratore;
            this.IdCausale = IdCausale;
            this.Descrizione = Descrizione;
            this.DataSpesa = DataSpesa;
            // Importo, ImportoInValuta and Cambio are stored separately; nothing here computes one
            // from the others or checks that they agree, so a caller that changes one must set the
            // others itself.
            this.Importo = Importo;
            this.Valuta = Valuta;
            this.ImportoInValuta = ImportoInValuta;
            this.DataCambio = DataCambio;
            this.Cambio = Cambio;
            // Km and RimborsoKm are also independent: setting Km to 100 leaves RimborsoKm null
            // unless it is passed too.
            this.Km = Km;
            this.RimborsoKm = RimborsoKm;
            this.FlgFatturaSocieta = FlgFatturaSocieta;
            this.FlgSpesaIndeducibile = FlgSpesaIndeducibile;
            this.FlgSpesaRappresentanza = FlgSpesaRappresentanza;
            this.IdProgetto = IdProgetto;
            this.IdNodo = IdNodo;
            this.IdAttivita = IdAttivita;
            // IdAnticipoCollegato and ImportoAnticipoUtilizzato are kept apart with no rule
            // between them; a used amount may be set with no linked id, and the reverse.
            this.IdAnticipoCollegato = IdAnticipoCollegato;
            this.ImportoAnticipoUtilizzato = ImportoAnticipoUtilizzato;
            this.FlgRimborsabile = FlgRimborsabile;
            this.CodCommessaExt = CodCommessaExt;
            this.DescCommessaExt = DescCommessaExt;
            this.CodPrjExt = CodPrjExt;
            this.DescPrjExt = DescPrjExt;
            this.IdIncarico = IdIncarico;
            this.CentroDiCosto = CentroDiCosto;
            this.TargaAuto = TargaAuto;
            // These three properties are written to JSON under names that differ from the property
            // names: TipoPagamento as codice_tipo_pagamento, DescPagamento as
            // descrizione_tipo_pagamento and Trasferta as descrizione_tratta_trasferta, so a
            // search for the JSON key will not find the property.
            this.TipoPagamento = TipoPagamento;
            this.DescPagamento = DescPagamento;
            this.Trasferta = Trasferta;
        }

        /// <summary>
        /// Gets or Sets IdSpesa
        /// </summary>
        [DataMember(Name="id_spesa", EmitDefaultValue=false)]
        public int? IdSpesa { get; set; }

        /// <summary>
        /// Gets or Sets IdCollaboratore
        /// </summary>
        [DataMember(Name="id_collaboratore", EmitDefaultValue=false)]
        public int? IdCollaboratore { get; set; }

        /// <summary>
        /// Gets or Sets IdCausale
        /// </summary>
        [DataMember(Name="id_causale", EmitDefaultValue=false)]
        public int? IdCausale { get; set; }

        /// <summary>
        /// Gets or Sets Descrizione
        /// </summary>
        [DataMember(Name="descrizione", EmitDefaultValue=false)]
        public string Descrizione { get; set; }

        /// <summary>
        /// Gets or Sets DataSpesa
        /// </summary>
        [DataMember(Name="data_spesa", EmitDefaultValue=false)]
        public DateTime? DataSpesa { get; set; }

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
        /// Gets or Sets Km
        /// </summary>
        [DataMember(Name="km", EmitDefaultValue=false)]
        public int? Km { get; set; }

        /// <summary>
        /// Gets or Sets RimborsoKm
        /// </summary>
        [DataMember(Name="rimborso_km", EmitDefaultValue=false)]
        public double? RimborsoKm { get; set; }

        /// <summary>
        /// Gets or Sets FlgFatturaSocieta
        /// </summary>
        [DataMember(Name="flg_fattura_societa", EmitDefaultValue=false)]
        public bool? FlgFatturaSocieta { get; set; }

        /// <summary>
        /// Gets or Sets FlgSpesaIndeducibile
        /// </summary>
        [DataMember(Name="flg_spesa_indeducibile", EmitDefaultValue=false)]
        public bool? FlgSpesaIndeducibile { get; set; }

        /// <summary>
        /// Gets or Sets FlgSpesaRappresentanza
        /// </summary>
        [DataMember(Name="flg_spesa_rappresentanza", EmitDefaultValue=false)]
        public bool? FlgSpesaRappresentanza { get; set; }

        /// <summary>
        /// Gets or Sets IdProgetto
        /// </summary>
        [DataMember(Name="id_progetto", EmitDefaultValue=false)]
        public int? IdProgetto { get; set; }

        /// <summary>
        /// Gets or Sets IdNodo
        /// </summary>
        [DataMember(Name="id_nodo", EmitDefaultValue=false)]
        public int? IdNodo { get; set; }

        /// <summary>
        /// Gets or Sets IdAttivita
        /// </summary>
        [DataMember(Name="id_attivita", EmitDefaultValue=false)]
        public int? IdAttivita { get; set; }

        /// <summary>
        /// Gets or Sets IdAnticipoCollegato
        /// </summary>
        [DataMember(Name="id_anticipo_collegato", EmitDefaultValue=false)]
        public int? IdAnticipoCollegato { get; set; }

        /// <summary>
        /// Gets or Sets ImportoAnticipoUtilizzato
        /// </summary>
        [DataMember(Name="importo_anticipo_utilizzato", EmitDefaultValue=false)]
        public double? ImportoAnticipoUtilizzato { get; set; }

        /// <summary>
        /// Gets or Sets FlgRimborsabile
        /// </summary>
        [DataMember(Name="flg_rimborsabile", EmitDefaultValue=false)]
        public bool? FlgRimborsabile { get; set; }

        /// <summary>
        /// Gets or Sets CodCommessaExt
        /// </summary>
        [DataMember(Name="cod_commessa_ext", EmitDefaultValue=false)]
        public string CodCommessaExt { get; set; }

        /// <summary>
        /// Gets or Sets DescCommessaExt
        /// </summary>
        [DataMember(Name="desc_commessa_ext", EmitDefaultValue=false)]
        public string DescCommessaExt { get; set; }

        /// <summary>
        /// Gets or Sets CodPrjExt
        /// </summary>
        [DataMember(Name="cod_prj_ext", EmitDefaultValue=false)]
        public string CodPrjExt { get; set; }

        /// <summary>
        /// Gets or Sets DescPrjExt
        /// </summary>
        [DataMember(Name="desc_prj_ext", EmitDefaultValue=false)]
        public string DescPrjExt { get; set; }

        /// <summary>
        /// Gets or Sets IdIncarico
        /// </summary>
        [DataMember(Name="id_incarico", EmitDefaultValue=false)]
        public int? IdIncarico { get; set; }

        /// <summary>
        /// Gets or Sets CentroDiCosto
        /// </summary>
        [DataMember(Name="centro_di_costo", EmitDefaultValue=false)]
        public string CentroDiCosto { get; set; }

        /// <summary>
        /// Gets or Sets TargaAuto
        /// </summary>
        [DataMember(Name="targa_auto", EmitDefaultValue=false)]
        public string TargaAuto { get; set; }

        /// <summary>
        /// Gets or Sets TipoPagamento
        /// </summary>
        [DataMember(Name="codice_tipo_pagamento", EmitDefaultValue=false)]
        public string TipoPagamento { get; set; }

        /// <summary>
        /// Gets or Sets DescPagamento
        /// </summary>
        [DataMember(Name="descrizione_tipo_pagamento", EmitDefaultValue=false)]
        public string DescPagamento { get; set; }

        /// <summary>
        /// Gets or Sets Trasferta
        /// </summary>
        [DataMember(Name="descrizione_tratta_trasferta", EmitDefaultValue=false)]
        public string Trasferta { get; set; }

        /// <summary>
        /// Returns the string presentation of the object
        /// </summary>
        /// <returns>String presentation of the object</returns>
        public override string ToString()
        {
            // Builds one "  Name: value" line per property, in declaration order;
            // StringBuilder.Append with a null nullable or null string appends nothing, so a null
            // field shows as its label followed directly by the newline, e.g. "  Km: \n", and
            // cannot be told apart from an empty string.
            var sb = new StringBuilder();
            sb.Append("class NotaSpese {\n");
            sb.Append("  IdSpesa: ").Append(IdSpesa).Append("\n");
            sb.Append("  IdCollaboratore: ").Append(IdCollaboratore).Append("\n");
            sb.Append("  IdCausale: ").Append(IdCausale).Append("\n");
            sb.Append("  Descrizione: ").Append(Descrizione).Append("\n");
            // DateTime values go through their default ToString, which follows the current thread
            // culture, so this text changes between machines; ToJson is the form to use when the
            // output must be parsed again.
            sb.Append("  DataSpesa: ").Append(DataSpesa).Append("\n");
            // Doubles also use the current culture here, so 12.5 may print as "12,5"; ToJson
            // writes numbers with invariant formatting.
            sb.Append("  Importo: ").Append(Importo).Append("\n");
            sb.Append("  Valuta: ").Append(Valuta).Append("\n");
            sb.Append("  ImportoInValuta: ").Append(ImportoInValuta).Append("\n");
            sb.Append("  DataCambio: ").Append(DataCambio).Append("\n");
            sb.Append("  Cambio: ").Append(Cambio).Append("\n");
            sb.Append("  Km: ").Append(Km).Append("\n");
            sb.Append("  RimborsoKm: ").Append(RimborsoKm).Append("\n");
            // A bool? that holds a value prints as "True" or "False", while null prints nothing,
            // so all three states of the flag stay visible in the dump.
            sb.Append("  FlgFatturaSocieta: ").Append(FlgFatturaSocieta).Append("\n");
            sb.Append("  FlgSpesaIndeducibile: ").Append(FlgSpesaIndeducibile).Append("\n");
            sb.Append("  FlgSpesaRappresentanza: ").Append(FlgSpesaRappresentanza).Append("\n");
            sb.Append("  IdProgetto: ").Append(IdProgetto).Append("\n");
            sb.Append("  IdNodo: ").Append(IdNodo).Append("\n");
            sb.Append("  IdAttivita: ").Append(IdAttivita).Append("\n");
            sb.Append("  IdAnticipoCollegato: ").Append(IdAnticipoCollegato).Append("\n");
            sb.Append("  ImportoAnticipoUtilizzato: ").Append(ImportoAnticipoUtilizzato).Append("\n");
            sb.Append("  FlgRimborsabile: ").Append(FlgRimborsabile).Append("\n");
            sb.Append("  CodCommessaExt: ").Append(CodCommessaExt).Append("\n");
            sb.Append("  DescCommessaExt: ").Append(DescCommessaExt).Append("\n");
            sb.Append("  CodPrjExt: ").Append(CodPrjExt).Append("\n");
            sb.Append("  DescPrjExt: ").Append(DescPrjExt).Append("\n");
            sb.Append("  IdIncarico: ").Append(IdIncarico).Append("\n");
            sb.Append("  CentroDiCosto: ").Append(CentroDiCosto).Append("\n");
            sb.Append("  TargaAuto: ").Append(TargaAuto).Append("\n");
            // The label uses the C# name TipoPagamento, not the JSON key codice_tipo_pagamento, so
            // this dump and ToJson name the same value differently.
            sb.Append("  TipoPagamento: ").Append(TipoPagamento).Append("\n");
            sb.Append("  DescPagamento: ").Append(DescPagamento).Append("\n");
            sb.Append("  Trasferta: ").Append(Trasferta).Append("\n");
            // The closing brace carries its own newline, so the whole text ends with "\n" and
            // several dumps can be concatenated line by line.
            sb.Append("}\n");
            return sb.ToString();
        }
  
        /// <summary>
        /// Returns the JSON string presentation of the object
        /// </summary>
        /// <returns>JSON string presentation of the object</returns>
        public string ToJson()
        {
            // Serializes with Newtonsoft's defaults plus indentation, so the DataMember names and
            // the null-skipping rule apply and dates come out in ISO 8601 form; it is the same
            // path the JSON client takes when it writes this type, but pretty-printed.
            return JsonConvert.SerializeObject(this, Formatting.Indented);
        }

        /// <summary>
        /// Returns true if objects are equal
        /// </summary>
        /// <param name="obj">Object to be compared</param>
        /// <returns>Boolean</returns>
        public override bool Equals(object obj)
        {
            // The as cast yields null for a null argument or any object that is not a NotaSpese,
            // and the typed overload then returns false, so comparison with other types never
            // throws.
            return this.Equals(obj as NotaSpese);
        }

        /// <summary>
        /// Returns true if NotaSpese instances are equal
        /// </summary>
        /// <param name="other">Instance of NotaSpese to be compared</param>
        /// <returns>Boolean</returns>
        public bool Equals(NotaSpese other)
        {
            // The class declares no == operator, so this is a reference check and does not
            // recurse; this.Equals(null) is false, while any instance equals itself through the
            // field checks below.
            if (other == null)
                return false;

            // Each field clause reads as (a == b) || (a != null && a.Equals(b)) because && binds
            // tighter than ||; the first part is true when both are null or the values are equal,
            // and the second part catches doubles where both are NaN, since NaN == NaN is false
            // but Equals boxes and returns true. Strings compare ordinally and case-sensitively,
            // DateTimes by ticks only, ignoring Kind. The chain stops at the first field that
            // differs.
            return 
                (
                    this.IdSpesa == other.IdSpesa ||
                    this.IdSpesa != null &&
                    this.IdSpesa.Equals(other.IdSpesa)
                ) && 
                (
                    this.IdCollaboratore == other.IdCollaboratore ||
                    this.IdCollaboratore != null &&
                    this.IdCollaboratore.Equals(other.IdCollaboratore)
                ) && 
                (
                    this.IdCausale == other.IdCausale ||
                    this.IdCausale != null &&
                    this.IdCausale.Equals(other.IdCausale)
                ) && 
                (
                    this.Descrizione == other.Descrizione ||
                    this.Descrizione != null &&
                    this.Descrizione.Equals(other.Descrizione)
                ) && 
                (
                    this.DataSpesa == other.DataSpesa ||
                    this.DataSpesa != null &&
                    this.DataSpesa.Equals(other.DataSpesa)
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
                    this.Km == other.Km ||
                    this.Km != null &&
                    this.Km.Equals(other.Km)
                ) && 
                (
                    this.RimborsoKm == other.RimborsoKm ||
                    this.RimborsoKm != null &&
                    this.RimborsoKm.Equals(other.RimborsoKm)
                ) && 
                (
                    this.FlgFatturaSocieta == other.FlgFatturaSocieta ||
                    this.FlgFatturaSocieta != null &&
                    this.FlgFatturaSocieta.Equals(other.FlgFatturaSocieta)
                ) && 
                (
                    this.FlgSpesaIndeducibile == other.FlgSpesaIndeducibile ||
                    this.FlgSpesaIndeducibile != null &&
                    this.FlgSpesaIndeducibile.Equals(other.FlgSpesaIndeducibile)
                ) && 
                (
                    this.FlgSpesaRappresentanza == other.FlgSpesaRappresentanza ||
                    this.FlgSpesaRappresentanza != null &&
                    this.FlgSpesaRappresentanza.Equals(other.FlgSpesaRappresentanza)
                ) && 
                (
                    this.IdProgetto == other.IdProgetto ||
                    this.IdProgetto != null &&
                    this.IdProgetto.Equals(other.IdProgetto)
                ) && 
                (
                    this.IdNodo == other.IdNodo ||
                    this.IdNodo != null &&
                    this.IdNodo.Equals(other.IdNodo)
                ) && 
                (
                    this.IdAttivita == other.IdAttivita ||
                    this.IdAttivita != null &&
                    this.IdAttivita.Equals(other.IdAttivita)
                ) && 
                (
                    this.IdAnticipoCollegato == other.IdAnticipoCollegato ||
                    this.IdAnticipoCollegato != null &&
                    this.IdAnticipoCollegato.Equals(other.IdAnticipoCollegato)
                ) && 
                (
                    this.ImportoAnticipoUtilizzato == other.ImportoAnticipoUtilizzato ||
                    this.ImportoAnticipoUtilizzato != null &&
                    this.ImportoAnticipoUtilizzato.Equals(other.ImportoAnticipoUtilizzato)
                ) && 
                (
                    this.FlgRimborsabile == other.FlgRimborsabile ||
                    this.FlgRimborsabile != null &&
                    this.FlgRimborsabile.Equals(other.FlgRimborsabile)
                ) && 
                (
                    this.CodCommessaExt == other.CodCommessaExt ||
                    this.CodCommessaExt != null &&
                    this.CodCommessaExt.Equals(other.CodCommessaExt)
                ) && 
                (
                    this.DescCommessaExt == other.DescCommessaExt ||
                    this.DescCommessaExt != null &&
                    this.DescCommessaExt.Equals(other.DescCommessaExt)
                ) && 
                (
                    this.CodPrjExt == other.CodPrjExt ||
                    this.CodPrjExt != null &&
                    this.CodPrjExt.Equals(other.CodPrjExt)
                ) && 
                (
                    this.DescPrjExt == other.DescPrjExt ||
                    this.DescPrjExt != null &&
                    this.DescPrjExt.Equals(other.DescPrjExt)
                ) && 
                (
                    this.IdIncarico == other.IdIncarico ||
                    this.IdIncarico != null &&
                    this.IdIncarico.Equals(other.IdIncarico)
                ) && 
                (
                    this.CentroDiCosto == other.CentroDiCosto ||
                    this.CentroDiCosto != null &&
                    this.CentroDiCosto.Equals(other.CentroDiCosto)
                ) && 
                (
                    this.TargaAuto == other.TargaAuto ||
                    this.TargaAuto != null &&
                    this.TargaAuto.Equals(other.TargaAuto)
                ) && 
                (
                    this.TipoPagamento == other.TipoPagamento ||
                    this.TipoPagamento != null &&
                    this.TipoPagamento.Equals(other.TipoPagamento)
                ) && 
                (
                    this.DescPagamento == other.DescPagamento ||
                    this.DescPagamento != null &&
                    this.DescPagamento.Equals(other.DescPagamento)
                ) && 
                (
                    this.Trasferta == other.Trasferta ||
                    this.Trasferta != null &&
                    this.Trasferta.Equals(other.Trasferta)
                );
        }

        /// <summary>
        /// Gets the hash code
        /// </summary>
        /// <returns>Hash code</returns>
        public override int GetHashCode()
        {
            // The multiply-and-add steps below are meant to overflow on records with many fields,
            // and unchecked keeps them wrapping instead of throwing when the project is compiled
            // with overflow checking on.
            unchecked // Overflow is fine, just wrap
            {
                // Starts at 41 and, for each non-null field in declaration order, multiplies by 59
                // and adds that field's hash; a nullable int hashes to its own value, so IdSpesa =
                // 2 and Km = 5, with all else null, give (41 * 59 + 2) * 59 + 5 = 142844.
                int hash = 41;
                // Suitable nullity checks etc, of course :)
                    if (this.IdSpesa != null)
                    hash = hash * 59 + this.IdSpesa.GetHashCode();
                    // A null field is skipped entirely and does not trigger the multiply, so a
                    // record with only IdSpesa = 2 and one with only IdCollaboratore = 2 both hash
                    // to 41 * 59 + 2 = 2421; Equals still tells them apart.
                    if (this.IdCollaboratore != null)
                    hash = hash * 59 + this.IdCollaboratore.GetHashCode();
                    if (this.IdCausale != null)
                    hash = hash * 59 + this.IdCausale.GetHashCode();
                    // String hash codes are not guaranteed to be the same across processes or
                    // runtime versions, so this value is for in-memory dictionaries and sets only
                    // and should not be stored or sent anywhere.
                    if (this.Descrizione != null)
                    hash = hash * 59 + this.Descrizione.GetHashCode();
                    // DateTime hashes come from its ticks alone, matching the Equals check above,
                    // which also ignores Kind, so equal dates always add the same amount.
                    if (this.DataSpesa != null)
                    hash = hash * 59 + this.DataSpesa.GetHashCode();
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
                    if (this.Km != null)
                    hash = hash * 59 + this.Km.GetHashCode();
                    if (this.RimborsoKm != null)
                    hash = hash * 59 + this.RimborsoKm.GetHashCode();
                    // A non-null false still takes the multiply step and adds bool's hash of 0,
                    // while true adds 1, so false and null flags give different hashes, e.g. only
                    // FlgFatturaSocieta = false gives 41 * 59 = 2419 rather than 41.
                    if (this.FlgFatturaSocieta != null)
                    hash = hash * 59 + this.FlgFatturaSocieta.GetHashCode();
                    if (this.FlgSpesaIndeducibile != null)
                    hash = hash * 59 + this.FlgSpesaIndeducibile.GetHashCode();
                    if (this.FlgSpesaRappresentanza != null)
                    hash = hash * 59 + this.FlgSpesaRappresentanza.GetHashCode();
                    if (this.IdProgetto != null)
                    hash = hash * 59 + this.IdProgetto.GetHashCode();
                    if (this.IdNodo != null)
                    hash = hash * 59 + this.IdNodo.GetHashCode();
                    if (this.IdAttivita != null)
                    hash = hash * 59 + this.IdAttivita.GetHashCode();
                    if (this.IdAnticipoCollegato != null)
                    hash = hash * 59 + this.IdAnticipoCollegato.GetHashCode();
                    if (this.ImportoAnticipoUtilizzato != null)
                    hash = hash * 59 + this.ImportoAnticipoUtilizzato.GetHashCode();
                    if (this.FlgRimborsabile != null)
                    hash = hash * 59 + this.FlgRimborsabile.GetHashCode();
                    if (this.CodCommessaExt != null)
                    hash = hash * 59 + this.CodCommessaExt.GetHashCode();
                    if (this.DescCommessaExt != null)
                    hash = hash * 59 + this.DescCommessaExt.GetHashCode();
                    if (this.CodPrjExt != null)
                    hash = hash * 59 + this.CodPrjExt.GetHashCode();
                    if (this.DescPrjExt != null)
                    hash = hash * 59 + this.DescPrjExt.GetHashCode();
                    if (this.IdIncarico != null)
                    hash = hash * 59 + this.IdIncarico.GetHashCode();
                    if (this.CentroDiCosto != null)
                    hash = hash * 59 + this.CentroDiCosto.GetHashCode();
                    if (this.TargaAuto != null)
                    hash = hash * 59 + this.TargaAuto.GetHashCode();
                    if (this.TipoPagamento != null)
                    hash = hash * 59 + this.TipoPagamento.GetHashCode();
                    if (this.DescPagamento != null)
                    hash = hash * 59 + this.DescPagamento.GetHashCode();
                    if (this.Trasferta != null)
                    hash = hash * 59 + this.Trasferta.GetHashCode();
                // All inputs are settable properties, so changing any field of a record already
                // used as a dictionary key or held in a HashSet changes this value and the record
                // can then no longer be found under its old hash.
                return hash;
            }
        }
    }

}
