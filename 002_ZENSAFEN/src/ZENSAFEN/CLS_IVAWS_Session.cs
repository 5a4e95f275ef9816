namespace ZENSAFEN
{
    using Newtonsoft.Json;
    using RestSharp;
    using System;
    using System.IO.Compression;


    /// <summary>
    /// Placeholder sample bodies for the session calls; nothing here reads them.
    /// </summary>
    public static class WebInitCheckResult
    {
        public static string WebInitResult = @"{}";
    }
    public static class WebKillCheckResult
    {
        /// <summary>
        /// Sample with a trailing comma; Json.NET accepts it, strict parsers do not.
        /// </summary>
        public static string WebKillRequest = @"{
        	""IDDich"": ""id_pratica"",
            ""TokenAuth"": ""<TOKEN_AUTH>"",
        }";
    }
    public static class WebGetStatusCheckResult
    {
        /// <summary>
        /// The SHA value is an unevaluated template expression, not a computed hash.
        /// </summary>
        public static string WebGetStatusRequest = @"{
        	""IDDich"": ""220382"",
            ""SHA"": ""A${getHashSha256('PRINTDATA-WEB-COMPETENZA-001-220382')}"",
            ""TokenAuth"": ""<TOKEN_AUTH>"",
            ""IDSystem"":""web""
        }";
    }
    public static class WebCloseCheckResult
    {
        public static string WebCloseResult = @"{}";
    }

    /// <summary>
    /// Reply of WebKill; the other session DTOs stand in their own files.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class WebKillResponseDTO : _WebKillResponseDTO
    {
        public string ServiceError { set; get; }
        public int ServiceState { set; get; }
    }

    /// <summary>
    /// Le chiamate della sessione di dichiarazione: init, kill, status e close.
    /// </summary>
    public partial class CLS_IVAWS : _ICLS_IVAWS
    {
        public void WebInit(ref WebInitRequestDTO ReqObj, ref WebInitResponseDTO RespObj)
        {
            CallIvaWS("WebInit", ReqObj, ref RespObj);
        }

        public void WebKill(ref WebKillRequestDTO ReqObj, ref WebKillResponseDTO RespObj)
        {
            CallIvaWS("WebKill", ReqObj, ref RespObj);
        }

        public void WebGetStatus(ref WebGetStatusRequestDTO ReqObj, ref WebGetStatusResponseDTO RespObj)
        {
            CallIvaWS("WebGetStatus", ReqObj, ref RespObj);
        }

        public void WebClose(ref WebCloseRequestDTO ReqObj, ref WebCloseResponseDTO RespObj)
        {
            CallIvaWS("WebClose", ReqObj, ref RespObj);
        }

        /// <summary>
        /// POST of the request as JSON to Endpoint_IvaWS, with the call's name as route (as in
        /// CheckContract); the reply replaces RespObj. With WriteRequest or WriteResponse set, a
        /// copy in XML is saved under PathRequest or PathResponse.
        /// </summary>
        private void CallIvaWS<TReq, TResp>(string route, TReq ReqObj, ref TResp RespObj)
        {
            string stamp = DateTime.Now.ToString("yyyyMMddHHmmssfff");
            if (WriteRequest)
                saveRequestAndResponse(ConvertStringToXMLDocument(ConvertObjectToXML(ReqObj, "")), PathRequest, route + "_" + stamp + "_Request.xml");

            RestClient client = new RestClient(this.Endpoint_IvaWS);
            var request = new RestRequest(Method.POST)
            {
                RequestFormat = DataFormat.Json
            };
            request.AddHeader("state", "Integrazione");
            request.AddHeader("route", route);
            request.AddHeader("Cache-Control", "no-cache");
            request.AddJsonBody(ReqObj);

            IRestResponse response = client.Execute(request);
            RespObj = JsonConvert.DeserializeObject<TResp>(response.Content);

            if (WriteResponse)
                saveRequestAndResponse(ConvertStringToXMLDocument(ConvertObjectToXML(RespObj, "")), PathResponse, route + "_" + stamp + "_Response.xml");
        }
    }

}
