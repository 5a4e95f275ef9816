// Plays the COM host's part for CLS_IVAWS: builds ConfigXML with a TokenAuth node pointing at
// the services under baseUrl, calls SetTokenAuth and Login, then the call named:
//   ZENSAFEN.Example.exe baseUrl client_id client_secret checkcontract key
//   ... webinit IDDich DichType DichInfo | webgetstatus IDDich | webclose IDDich | webkill IDDich
using System;
using System.Linq;
using Newtonsoft.Json;
using ZENSAFEN;

class Program
{
    static void Print(string call, object reply)
    {
        Console.WriteLine(call + ": " + (reply == null ? "null" : string.Join(" ", reply.GetType().GetProperties().Select(p =>
            p.Name + "=" + JsonConvert.SerializeObject(p.GetValue(reply, null))))));
    }

    static int Main(string[] args)
    {
        if (args.Length < 5) { Console.WriteLine("usage: baseUrl client_id client_secret checkcontract|webinit|webgetstatus|webclose|webkill args..."); return 2; }
        string baseUrl = args[0].TrimEnd('/');
        var ws = new CLS_IVAWS
        {
            ConfigXML = "<config><param id=\"TokenAuth\" Username=\"" + args[1] + "\" Password=\"" + args[2] + "\" Endpoint_login=\"" + baseUrl + "/ivaws/oauth/token\"" +
                " Endpoint_regV3=\"" + baseUrl + "\" Endpoint_accesstoken=\"" + baseUrl + "/ivaws/oauth/token\" Endpoint_IvaWS=\"" + baseUrl + "/ivaws\"" +
                " Endpoint_CheckContract=\"" + baseUrl + "/ivaws/checkcontract\" Endpoint_VerificaAttivazione=\"" + baseUrl + "\" Endpoint_AttivazioneServizio=\"" + baseUrl + "\">1</param></config>"
        };
        ws.SetTokenAuth();
        var loginReq = new LoginRequestDTO();
        var login = new LoginResponseDTO();
        string error = "";
        ws.Login(ref loginReq, ref login, ref error);
        // A late-bound host reaches the reply only through _LoginResponseDTO.
        _LoginResponseDTO reply = login;
        Console.WriteLine("login: error='{0}' token_type={1} access_token={2} expires_in={3}", error, reply.token_type, reply.access_token, reply.expires_in);
        if (error != null && error != "") return 1;

        string id = args[4], sha = ws.getHashSha256(id);
        switch (args[3])
        {
            case "checkcontract":
                { var req = new CheckContractRequestDTO { key = args[4] }; var resp = new CheckContractResponseDTO { status = "non verificato" }; ws.CheckContract(ref req, ref resp); Print("checkcontract", resp); break; }
            case "webinit":
                {
                    var req = new WebInitRequestDTO { IDDich = id, DichType = args.ElementAtOrDefault(5), DichInfo = args.ElementAtOrDefault(6), IDSystem = "web", TokenAuth = reply.access_token };
                    var resp = new WebInitResponseDTO(); ws.WebInit(ref req, ref resp); Print("webinit", resp); break;
                }
            case "webgetstatus":
                { var req = new WebGetStatusRequestDTO { IDDich = id, SHA = sha, IDSystem = "web", TokenAuth = reply.access_token }; var resp = new WebGetStatusResponseDTO(); ws.WebGetStatus(ref req, ref resp); Print("webgetstatus", resp); break; }
            case "webclose":
                { var req = new WebCloseRequestDTO { IDDich = id, SHA = sha, IDSystem = "web", TokenAuth = reply.access_token }; var resp = new WebCloseResponseDTO(); ws.WebClose(ref req, ref resp); Print("webclose", resp); break; }
            case "webkill":
                { var req = new WebKillRequestDTO { IDDich = id, SHA = sha, IDSystem = "web", TokenAuth = reply.access_token }; var resp = new WebKillResponseDTO(); ws.WebKill(ref req, ref resp); Print("webkill", resp); break; }
            default: Console.WriteLine("unknown call " + args[3]); return 2;
        }
        return 0;
    }
}
