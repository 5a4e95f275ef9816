// Stand-in for 002's services: the OAuth token endpoint, the CheckContract licence check (which
// always refuses) and the declaration-session service (WebInit, WebGetStatus, WebClose, WebKill,
// chosen by the "route" header), over the clients of data.json ("ivaWS").
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Web;
using Newtonsoft.Json.Linq;

namespace WebServices
{
    public partial class WebServer
    {
        private readonly HashSet<string> ivaTokens = new HashSet<string>();
        private readonly Dictionary<string, JObject> sessions = new Dictionary<string, JObject>();

        private bool IvaWS(Request req, ref object reply, out int status)
        {
            status = 200;
            switch (req.Path)
            {
                case "/ivaws/oauth/token":
                    var form = HttpUtility.ParseQueryString(req.Body);
                    if (form["grant_type"] != "client_credentials" ||
                        !data["ivaWS"]["clients"].Any(c => (string)c["client_id"] == form["client_id"] && (string)c["client_secret"] == form["client_secret"]))
                    {
                        status = 401; reply = new { http_code = "401", ws_error = "unauthorized client" }; return true;
                    }
                    string token = Convert.ToBase64String(Encoding.ASCII.GetBytes(form["client_id"] + ":" + NewId()));
                    ivaTokens.Add(token);
                    reply = new { token_type = "Bearer", access_token = token, expires_in = "3600", refresh_token = NewId() };
                    return true;
                case "/ivaws/checkcontract":
                    // A licence check: this stand-in always refuses.
                    status = 403; reply = new { status = "403" }; return true;
                case "/ivaws":
                    reply = Session(req.Header("route"), req.Json, out status);
                    return true;
            }
            return false;
        }

        private object Session(string route, JObject body, out int status)
        {
            status = 400;
            string id = (string)body["IDDich"];
            JObject session = null;
            string error = !ivaTokens.Contains((string)body["TokenAuth"] ?? "") ? "TokenAuth non valido"
                : string.IsNullOrEmpty(id) ? "IDDich mancante"
                : route != "WebInit" && !sessions.TryGetValue(id, out session) ? "Pratica " + id + " sconosciuta"
                : route != "WebInit" && (string)body["SHA"] != (string)session["SHA"] ? "SHA non valido"
                : null;
            if (error != null)
                return new { ServiceError = error, ServiceState = route == "WebClose" ? "-1" : (object)(-1), State = "ERROR" };
            status = 200;
            string now = DateTime.Now.ToString("s");
            switch (route)
            {
                case "WebInit":
                    session = new JObject
                    {
                        { "IDDich", id }, { "SHA", Sha256(id) }, { "DichType", (string)body["DichType"] }, { "DichInfo", (string)body["DichInfo"] },
                        { "State", "OPEN" }, { "DtSave", now }, { "UsrSave", (string)body["IDSystem"] }
                    };
                    sessions[id] = session;
                    return new
                    {
                        IDDich = id, SHA = (string)session["SHA"], WebUrl = "http://127.0.0.1/ivaws/web/" + id, WebKill = "http://127.0.0.1/ivaws/kill/" + id,
                        Expires = DateTime.Now.AddHours(1).ToString("s"), Dialog = new string[0], ServiceState = 0, ServiceError = "", State = "OPEN",
                        DtSave = now, UsrSave = (string)session["UsrSave"], Version = "1.0", VersionService = "1.0"
                    };
                case "WebGetStatus":
                    return new
                    {
                        ServiceState = 0, ServiceError = "", State = (string)session["State"], DtSave = (string)session["DtSave"],
                        UsrSave = (string)session["UsrSave"], Url = "http://127.0.0.1/ivaws/web/" + id, Mail = ""
                    };
                case "WebClose":
                    session["State"] = "CLOSED";
                    string dataOut = "<Dichiarazione IDDich=\"" + id + "\" Tipo=\"" + session["DichType"] + "\">" + HttpUtility.HtmlEncode((string)session["DichInfo"]) + "</Dichiarazione>";
                    return new
                    {
                        ServiceState = "0", ServiceError = "", State = "CLOSED", DataOut = dataOut, Pdf = "Dichiarazione " + id + " (" + session["DichType"] + ")",
                        Blob = Convert.ToBase64String(Encoding.UTF8.GetBytes(dataOut)), Response = "OK", ResponseHTML = "<p>OK</p>", SheetList = "",
                        Tele = "", DtSave = now, UsrSave = (string)session["UsrSave"], Version = "1.0", VersionService = "1.0"
                    };
                case "WebKill":
                    sessions.Remove(id);
                    return new { ServiceState = 0, ServiceError = "" };
            }
            status = 404;
            return new { ServiceError = "route sconosciuta: " + route, ServiceState = -1 };
        }
    }
}
