// Stand-in for the expense-report service that 004's DefaultApi calls for 003: login, the
// requests of categories, staff, advances, projects and expense reports, the notifications
// and the company-code lookup, over the companies of data.json ("notaSpese").
using System;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace WebServices
{
    public partial class WebServer
    {
        private readonly HashSet<string> nsTokens = new HashSet<string>();
        private readonly Dictionary<string, int> outcomes = new Dictionary<string, int>();

        private static object NsReply(int code, string description, object info = null)
        {
            return new { code = code, description = description, info = info };
        }

        private bool NotaSpese(Request req, ref object reply, out int status)
        {
            status = 200;
            const string prefix = "/oe/requestDataIntegration/";
            var ns = data["notaSpese"];
            JObject body;
            if (req.Path == "/admin/auth/login")
            {
                body = req.Json;
                if (!ns["users"].Any(u => (string)u["username"] == (string)body["username"] && (string)u["password"] == (string)body["password"] && (int)u["company"] == (int?)body["company"]))
                {
                    status = 401; reply = NsReply(401, "Credenziali non valide"); return true;
                }
                string token = NewId();
                nsTokens.Add(token);
                reply = new { code = 200, description = "OK", login_id = (string)body["username"], token = token };
                return true;
            }
            if (req.Path == "/admin/getVer") { reply = new object[0]; return true; }
            if (req.Path != "/admin/getDataUsers" && !req.Path.StartsWith(prefix)) return false;

            if (!nsTokens.Contains(req.Header("X-TS-Token") ?? ""))
            {
                reply = NsReply(401, "Token non valido"); return true;
            }
            body = req.Json;
            if (req.Path == "/admin/getDataUsers")
            {
                var c = ns["companies"].FirstOrDefault(x => (int)x["cod_company"] == (int)body["cod_company"]);
                reply = new { code = 200, description = c == null ? "Azienda non trovata" : "OK", id_company = c == null ? 0 : (int)c["id_company"] };
                return true;
            }
            var company = ns["companies"].FirstOrDefault(x => (int)x["id_company"] == (int?)body["id_company"]);
            if (company == null)
            {
                reply = NsReply(404, "Azienda non trovata"); return true;
            }
            int? staff = (int?)body["id_collaboratore"];
            Func<string, IEnumerable<JToken>> ofStaff = list => company[list].Where(x => staff == null || (int)x["id_collaboratore"] == staff);
            switch (req.Path.Substring(prefix.Length))
            {
                case "richiestaCausaliSpesa.json":
                    reply = NsReply(200, "OK", new { success = new { id_company = company["id_company"], causali_spesa_risposta = company["causali_spesa"] } });
                    return true;
                case "richiestaCollaboratori.json":
                    reply = NsReply(200, "OK", new { success = new { collaboratori_risposta = ofStaff("collaboratori") } });
                    return true;
                case "richiestaAnticipi.json":
                    reply = NsReply(200, "OK", new { success = new { anticipi_risposta = ofStaff("anticipi") } });
                    return true;
                case "richiestaProgetti.json":
                    reply = NsReply(200, "OK", new { success = new { progetti_risposta = company["progetti"] } });
                    return true;
                case "richiestaNotaSpese.json":
                    DateTime from = (DateTime)body["da_data_spesa"], to = (DateTime)body["a_data_spesa"];
                    reply = NsReply(200, "OK", new { success = new { nota_spese_risposta = ofStaff("nota_spese").Where(x => (DateTime)x["data_spesa"] >= from && (DateTime)x["data_spesa"] <= to) } });
                    return true;
                case "notificaAnticipi.json":
                    reply = Notify(company, body["notifica_anticipi"], "anticipi", "id_anticipo");
                    return true;
                case "notificaNotaSpese.json":
                    reply = Notify(company, body["notifica_nota_spese"], "nota_spese", "id_spesa");
                    return true;
            }
            return false;
        }

        /// <summary>Records each outcome of a known id; an unknown id goes back as an error item.</summary>
        private object Notify(JToken company, JToken items, string list, string idName)
        {
            var success = new List<JObject>();
            var errors = new List<JObject>();
            foreach (var item in items ?? new JArray())
            {
                int id = (int)item[idName];
                if (company[list].Any(x => (int)x[idName] == id))
                {
                    outcomes[list + id] = (int?)item["esito"] ?? 0;
                    success.Add(new JObject { { idName, id } });
                }
                else
                    errors.Add(new JObject { { idName, id }, { "error", "Id " + id + " non trovato" } });
            }
            return NsReply(200, "OK", new { success = success, error = errors });
        }
    }
}
