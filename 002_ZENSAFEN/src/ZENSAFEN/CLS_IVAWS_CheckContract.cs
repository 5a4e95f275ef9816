/*
 * Asks Endpoint_CheckContract about a contract key. CheckContract POSTs the key as JSON, with
 * Password as the bearer token and CheckContract as the route header, and copies the parsed reply
 * into RespObj only when its status is 200 or 202.
 */
namespace ZENSAFEN
{
    using Newtonsoft.Json;
    using RestSharp;
    using System;
    using System.Collections.Generic;
    using System.IO.Compression;
    using System.Net;
    using System.Security.Cryptography;
    using System.Security.Cryptography.X509Certificates;
    using ICSharpCode.SharpZipLib.Zip;
    using ICSharpCode.SharpZipLib.Core;
    /// <summary>
    /// Classe di Management per CheckContract
    /// </summary>
    public partial class CLS_IVAWS : _ICLS_IVAWS
    {
        public void CheckContract(ref CheckContractRequestDTO ReqObj, ref CheckContractResponseDTO RespObj)
        {
            var PostString = new Dictionary<string, string>() {
            {"key", ReqObj.key}
        };
            RestClient client = new RestClient(this.Endpoint_CheckContract);
            var request = new RestRequest(Method.POST)
            {
                RequestFormat = DataFormat.Json
            };
            request.AddHeader("state", "Integrazione");
            request.AddHeader("route", "CheckContract");
            request.AddHeader("Authorization", "Bearer " + this.Password + "");
            request.AddHeader("Cache-Control", "no-cache");

            request.AddJsonBody(new
            {
                key = ReqObj.key
            });

            IRestResponse response;
            try
            {
                response = client.Execute(request);
                CheckContractResponseDTO responseObj = JsonConvert.DeserializeObject<CheckContractResponseDTO>(response.Content);
                // Any other status returns with RespObj as passed in; an empty body parses to null
                // and throws here, which ends in the catch.
                if ((responseObj.status == "200") || (responseObj.status == "202"))
                {
                    // The same content is parsed a second time, so RespObj receives a fresh object
                    // rather than responseObj.
                    RespObj = JsonConvert.DeserializeObject<CheckContractResponseDTO>(response.Content);
                }
                return;
            }
            catch (Exception responseException)
            {
                // Exceptions without an inner exception are dropped silently; with one, its
                // message goes into RespObj.status, which then requires a non-null RespObj.
                if (responseException.InnerException != null)
                {
                    Console.WriteLine(string.Format("Message:{0}", responseException.InnerException.Message));
                    RespObj.status = responseException.InnerException.Message;
                }
            }
        }
    }
}
