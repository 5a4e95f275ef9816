// Plays the COM host's part for CGCLS_FISCLINKWS:
//   TORVAVAN.Example.exe user password endpoint_login endpoint_regV3 endpoint_fisclink login taxId [agyoId]
//   ... upload file transmitter sender companyTaxId signatoryTaxId pin
//   ... state companyTaxId hubId
using System;
using System.IO;
using TORVAVAN;

class Program
{
    static int Main(string[] args)
    {
        if (args.Length < 7) { Console.WriteLine("usage: user password endpoint_login endpoint_regV3 endpoint_fisclink login|upload|state args..."); return 2; }
        var ws = new CGCLS_FISCLINKWS { Username = args[0], Password = args[1], Endpoint_login = args[2], Endpoint_regV3 = args[3], Endpoint_FisclinkWS = args[4] };
        string job = args[5];
        var req = new LoginRequestDTO { aziendaId = job == "upload" ? args[9] : args[6] };
        var resp = new LoginResponseDTO();
        if (job == "login" && args.Length > 7) resp.agyoId = args[7];
        string error = "";
        ws.Login(ref req, ref resp, ref error);
        Console.WriteLine("login: error='{0}' token={1} accessToken={2} refreshToken={3} agyoId={4}", error, resp.token, resp.accessToken, resp.refreshToken, resp.agyoId);
        if (error != "") return 1;
        try
        {
            if (job == "upload")
            {
                var fc = new FiscalCommunicationDTO
                {
                    fileName = Path.GetFileName(args[6]), fileContent = Convert.ToBase64String(File.ReadAllBytes(args[6])),
                    transmitterId = args[7], senderId = args[8], companyFiscalCode = args[9], signatoryFiscalCode = args[10], signatoryPin = args[11]
                };
                var up = new FiscalCommunicationUploadResponseDTO();
                ws.FiscalLink_UploadRequest(fc, ref up);
                Console.WriteLine("upload: HubId={0} SdiId={1} Url={2} IsError={3} Message={4}", up.HubId, up.SdiId, up.Url, up.IsError, up.Message);
            }
            else if (job == "state")
            {
                var st = new FiscalCommunicationStateResponseDTO();
                ws.FiscalLink_CheckStateRequest(args[7], ref st);
                Console.WriteLine("state: Hubid={0} SdiId={1} Stato={2} Tipo={3} Anno={4} Periodo={5} CodiceFiscale={6} FileName={7} Sender={8} Transmitter={9} IsError={10} Message={11}",
                    st.Hubid, st.SdiId, st.Stato, st.Tipo, st.Anno, st.Periodo, st.CodiceFiscale, st.FileName, st.Sender, st.Transmitter, st.IsError, st.Message);
            }
        }
        catch (Exception e)
        {
            Console.WriteLine("error: " + e.Message);
            return 1;
        }
        return 0;
    }
}
