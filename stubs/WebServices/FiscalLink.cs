// Stand-in for 001's services: login (nonces, v2 and v3 tokens), company registry, fiscal link.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using Newtonsoft.Json.Linq;

namespace WebServices
{
    public partial class WebServer
    {
        private readonly Dictionary<string, string> nonces = new Dictionary<string, string>();
        private readonly Dictionary<string, string> tokensV2 = new Dictionary<string, string>();
        private readonly Dictionary<string, string> tokensV3 = new Dictionary<string, string>();
        private readonly Dictionary<string, JObject> uploads = new Dictionary<string, JObject>();

        private static string Sha256(string text)
        {
            using (var sha = SHA256.Create())
                return string.Concat(sha.ComputeHash(Encoding.ASCII.GetBytes(text)).Select(b => b.ToString("x2")));
        }

        /// <summary>An error status with the body Error.cs reads (code, message).</summary>
        private static bool Fail(int code, string message, ref object reply, out int status)
        {
            status = code;
            reply = new { code = code.ToString(), message = message };
            return true;
        }

        private bool FiscalLink(Request req, ref object reply, out int status)
        {
            status = 200;
            JObject body;
            switch (req.Path)
            {
                case "/v2/nonces":
                    body = req.Json;
                    string nonce = NewId();
                    nonces[(string)body["id"] ?? ""] = nonce;
                    reply = new { nonce = nonce };
                    return true;
                case "/v2/tokens":
                    body = req.Json;
                    string id = (string)body["id"] ?? "", n;
                    var user = data["fiscalLink"]["users"].FirstOrDefault(u => (string)u["id"] == id);
                    if (user == null || !nonces.TryGetValue(id, out n) ||
                        (string)body["digest"] != Sha256(Sha256(id.ToLower() + ((string)user["password"]).ToLower()) + n))
                        return Fail(401, "invalid credentials", ref reply, out status);
                    nonces.Remove(id);
                    string v2 = NewId();
                    tokensV2[v2] = id;
                    reply = new { accessToken = v2, refreshToken = NewId(), tokenType = "bearer" };
                    return true;
                case "/v3/tokens":
                    string owner;
                    if (!tokensV2.TryGetValue((string)req.Json["securityToken"] ?? "", out owner))
                        return Fail(401, "invalid token", ref reply, out status);
                    string v3 = NewId();
                    tokensV3[v3] = owner;
                    reply = new { accessToken = v3, refreshToken = NewId(), tokenType = req.Query("type") };
                    return true;
                case "/v3/items":
                    if (!tokensV3.ContainsKey((req.Header("Authorization") ?? "").Replace("Bearer ", "")))
                        return Fail(401, "invalid token", ref reply, out status);
                    var found = data["fiscalLink"]["companies"].Where(c => (string)c["taxId"] == req.Query("identifier.taxId")).ToList();
                    reply = new { totalItems = found.Count, items = found.Select(c => new { item = new { @base = new { id = (string)c["id"] } } }) };
                    return true;
                case "/flussoCompletoAdempimenti":
                    body = req.Json;
                    if (!tokensV3.ContainsKey((string)body["securityToken"] ?? ""))
                        return Fail(401, "invalid token", ref reply, out status);
                    if (string.IsNullOrEmpty((string)body["base64FileContent"]))
                        return Fail(400, "file content missing", ref reply, out status);
                    string hubId = NewId();
                    body["hubId"] = hubId;
                    body["sdiId"] = (uploads.Count + 1).ToString("D10");
                    body["uploaded"] = DateTime.Now;
                    uploads[hubId] = body;
                    reply = new { HubId = hubId, SdiId = (string)body["sdiId"], Url = "http://127.0.0.1/files/" + hubId, IsError = false, Message = "File ricevuto" };
                    return true;
                case "/files/invioFileData":
                    body = req.Json;
                    JObject up;
                    if (!tokensV3.ContainsKey((string)body["securityToken"] ?? ""))
                        return Fail(401, "invalid token", ref reply, out status);
                    if (!uploads.TryGetValue((string)body["hubId"] ?? "", out up))
                        return Fail(404, "hubId not found", ref reply, out status);
                    var when = (DateTime)up["uploaded"];
                    reply = new
                    {
                        IsError = false, Message = "", Hubid = (string)up["hubId"], SdiId = (string)up["sdiId"],
                        Anno = when.Year, Periodo = when.Month, CodiceFiscale = (string)up["codiceFiscale"],
                        FileName = (string)up["fileName"], Sender = (string)up["sender"], Transmitter = (string)up["transmitter"],
                        Stato = "RICEVUTO", Tipo = "ADEMPIMENTO"
                    };
                    return true;
            }
            reply = null;
            return false;
        }
    }
}
