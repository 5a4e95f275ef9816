/*
 * Fetches an OAuth2 client-credentials token. Login POSTs Username and Password as client_id and
 * client_secret, with a fixed scope, to Endpoint_login and parses the JSON reply into
 * LoginResponseDTO; CheckResult keeps text laid out like that reply.
 */
namespace ZENSAFEN
{
    using Newtonsoft.Json;
    using RestSharp;
    using System;
    using System.Collections.Generic;
    using System.IO.Compression;
    using System.Net;





    public static class CheckResult
    {
        public static string checkResult =
            @"{
	""token_type"": ""Bearer"",
	""access_token"": ""TOKEN DI AUTENTICAZIONE IN BASE64"",
	""expires_in"": NUMERO DI SECONDI DAL MOMENTO DELLA RICHIESTA,
	""refresh_token"": ""<REFRESH_TOKEN>""
}";
    }
    public partial class CLS_IVAWS : _ICLS_IVAWS
    {
        public void Login(ref LoginRequestDTO ReqObj, ref LoginResponseDTO RespObj, ref string error)
        {
            RestClient client = new RestClient(this.Endpoint_login);
            client.UserAgent = @"Mozilla / 5.0(Windows NT 10.0; Win64; x64)";
            var request = new RestRequest(Method.POST);
            // RestSharp sends these POST parameters form-urlencoded in the request body.
            request.AddParameter("client_id", this.Username);
            request.AddParameter("client_secret", this.Password);
            request.AddParameter("scope", "scivawscorete");
            request.AddParameter("grant_type", "client_credentials");
            IRestResponse response;
            try
            {
                response = client.Execute(request);
                if (response.StatusCode == System.Net.HttpStatusCode.OK)
                {
                    RespObj = JsonConvert.DeserializeObject<LoginResponseDTO>(response.Content);
                    error = response.ErrorMessage;
                    return;
                }
                //comportamento di controllo degli errori
                // response: {"http_code":"401","ws_error":"unauthorized client"}
                RespObj = JsonConvert.DeserializeObject<LoginResponseDTO>(response.Content);
                // With the 401 body shown above, no field of LoginResponseDTO matches, so RespObj
                // comes back with all four properties null and only error marks the failure.
                error = "Error";
            }
            catch (Exception responseException)
            {
                if (responseException.InnerException != null)
                {
                    Console.WriteLine(string.Format("Message:{0}", responseException.InnerException.Message));
                }
                // Unlike CheckContract, the exception is rethrown with its stack intact, for
                // example a parse error on a body that is not JSON.
                throw;
            }
        }
    }
}
