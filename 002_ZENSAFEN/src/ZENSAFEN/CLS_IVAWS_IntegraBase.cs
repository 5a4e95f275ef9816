namespace ZENSAFEN
{
    using Newtonsoft.Json;
    using RestSharp;
    using System;
    using System.IO.Compression;

    using TeamSystem.Alyante.Security.AuthDecoder;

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
    /// JSON bodies for the declaration session calls: init, kill, status and close.
    /// </summary>
    public class WebInitRequestDTO
    {
        public string IDDich { get; set; }
        public string Track { get; set; }
        public string DichType { set; get; }
        public string DichInfo { set; get; }
        public string Token { set; get; }
        public string TrackParam { set; get; }
        public string TrackType { set; get; }
        public string Blob { set; get; }
        public string IDSystem { set; get; }
        public string IDSimulation { set; get; }
        public string TokenAuth { set; get; }
        public string ExtraParams { set; get; }
    }
    public class WebInitResponseDTO
    {
        public string WebUrl { set; get; }
        public string WebKill { set; get; }
        public string DtSave { set; get; }
        public string Expires { set; get; }
        public string IDDich { set; get; }
        public Object Dialog { set; get; }
        public string SHA { set; get; }
        /// <summary>
        /// ServiceState is an int here but a string in WebCloseResponseDTO, so JSON values must
        /// match each type.
        /// </summary>
        public int ServiceState { set; get; }
        public string ServiceError { set; get; }
        public string State { set; get; }
        public string UsrSave { set; get; }
        public string Version { set; get; }
        public string VersionService { set; get; }
    }
    public class WebKillRequestDTO
    {
        public string IDDich { set; get; }
        public string DichType { set; get; }
        public string SHA { set; get; }
        public string IDSystem { set; get; }
        public string TokenAuth { set; get; }
    }
    public class WebKillResponseDTO
    {
        public string ServiceError { set; get; }
        public int ServiceState { set; get; }
    }
    public class WebGetStatusRequestDTO
    {
        public string IDDich { get; set; }
        public string SHA { get; set; }
        public string IDSystem { get; set; }
        public string TokenAuth { get; set; }
    }
    public class WebGetStatusResponseDTO
    {
        public Object Dialog { set; get; }
        public string DtSave { set; get; }
        public string ServiceError { set; get; }
        public int ServiceState { set; get; }
        public string State { set; get; }
        public string UsrSave { set; get; }
        public string Mail { set; get; }
        public string Url { set; get; }
    }

    public class WebCloseRequestDTO
    {
        public string IDDich { set; get; }
        public string PrintMode { set; get; }
        public string TeleMode { set; get; }
        public string NotDelete { set; get; }
        public string SHA { set; get; }
        public string DataOutList { set; get; }
        public string DataOutFormat { set; get; }
        public string DataOutMode { set; get; }
        public string IDSystem { set; get; }
        public string IDSimulation { set; get; }
        public string TokenAuth { set; get; }
    }
    public class WebCloseResponseDTO
    {
        public string Blob { set; get; }
        public string DataOut { set; get; }
        public string DtSave { set; get; }
        public string Pdf { set; get; }
        public string Response { set; get; }
        public string ResponseHTML { set; get; }
        public string ServiceError { set; get; }
        /// <summary>
        /// A string, unlike the int ServiceState of the other responses.
        /// </summary>
        public string ServiceState { set; get; }
        public string SheetList { set; get; }
        public string State { set; get; }
        public string Tele { set; get; }
        public string UsrSave { set; get; }
        public string Version { set; get; }
        public string VersionService { set; get; }
    }

}
