/*
 * Declares the COM interfaces through which late-bound callers drive the service client and read
 * or fill its data objects. Most are IDispatch-only; the login request and response interfaces are
 * dual, so they also allow vtable binding. The client interface exposes credentials and endpoints,
 * the login, upload and state-check calls, and a few hashing and decoding helpers. ISerializer<T>
 * is the plain .NET contract that the serialization factory returns.
 */
using Newtonsoft.Json;
using NLog;
using RestSharp;
using System.Runtime.InteropServices;
using System.Security;

namespace TORVAVAN
{
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComVisible(true)]
    public interface _ICLS_FISCLINKWS
    {
        string Password { get; set; }
        string Username { get; set; }
        string Endpoint_login { get; set; }
        string Endpoint_regV3 { get; set; }
        string Endpoint_FisclinkWS { get; set; }
        /// <summary>
        /// Login writes results back through its ref arguments and reports failure only in error;
        /// RespObj.agyoId is also read as an input.
        /// </summary>
        void Login(ref LoginRequestDTO ReqObj, ref LoginResponseDTO RespObj, ref string error);
        /// <summary>
        /// Throws on failure instead of setting an error string.
        /// </summary>
        void FiscalLink_UploadRequest(FiscalCommunicationDTO fiscalCommunication, ref FiscalCommunicationUploadResponseDTO RespObj);
        /// <summary>
        /// Takes the hubId returned by an upload.
        /// </summary>
        void FiscalLink_CheckStateRequest(string hubId, ref FiscalCommunicationStateResponseDTO fiscalCommunicationStateGetResponse);
        
        string getHashSha256(string text);
        string DeCompress(string text);
        string DecodeBase64(string text);
        byte[] base64Bynary(byte[] file);
    }

    /// <summary>
    /// Caller-supplied upload fields that CreateFiscalCommunicationUploadRestRequest copies into
    /// the request body.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _FiscalCommunicationDTO
    {
        string transmitterId { get; set; }
        string senderId { get; set; }
        string companyFiscalCode { get; set; }
        string fileName { get; set; }
        string fileContent { get; set; }
        string signatoryFiscalCode { get; set; }
        string signatoryPin { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _FiscalCommunicationStateRequestDTO
    {
        string appName { get; set; }
        string id { get; set; }
        string securityToken { get; set; }
        string hubId { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _FiscalCommunicationStateResponseDTO
    {
        bool IsError { get; set; }
        string Message { get; set; }
        string Hubid { get; set; }
        string SdiId { get; set; }
        int Anno { get; set; }
        string CodiceFiscale { get; set; }
        string FileName { get; set; }
        int Periodo { get; set; }
        string Sender { get; set; }
        string Transmitter { get; set; }
        string Stato { get; set; }
        string Tipo { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _FiscalCommunicationUploadResponseDTO
    {
        string Message { get; set; }
        bool IsError { get; set; }
        string SdiId { get; set; }
        string HubId { get; set; }
        string Url { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface _LoginRequestDTO
    {
        string versioneservizio { get; set; }
        string aziendaId { get; set; }
        string idCorrelation { get; set; }
        string idRequest { get; set; }
        string agyoId { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface _LoginResponseDTO
    {
        string accessToken { get; set; }
        string refreshToken { get; set; }
        string token { get; set; }
        string agyoId { get; set; }
        string idCorrelation { get; set; }
        string idRequest { get; set; }
    }


}

namespace TORVAVAN.Serialization
{
    /// <summary>
    /// Converts between T and a string; the Json implementation uses Newtonsoft.Json.
    /// </summary>
    public interface ISerializer<T>
    {
        string Serialize(T obj);
        T Deserialize(string input);
    }
}
