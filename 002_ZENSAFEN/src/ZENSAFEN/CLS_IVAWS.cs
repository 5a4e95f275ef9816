/*
 * Holds the settings and helper methods of a COM-visible web-service client, plus the IDispatch
 * interfaces through which COM callers see the client and its request and reply objects.
 * Credentials and endpoints sit in public properties. They are set directly or by SetTokenAuth
 * from ConfigXML, and the call methods of CLS_IVAWS read them on each request. Login,
 * CheckContract and the Web* calls take their request and reply objects by ref, so a call can
 * replace the caller's reply object. The helpers turn Base64 and zlib-compressed text into UTF-8
 * strings and produce SHA-256 hex digests.
 */
namespace ZENSAFEN
{
    using Newtonsoft.Json;
    using RestSharp;
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.IO.Compression;
    using System.Linq;
    using System.Runtime.InteropServices;
    using System.Security.Cryptography;
    using System.Security.Cryptography.X509Certificates;
    using System.Text;
    using System.Xml;
    using ICSharpCode.SharpZipLib.Zip;
    using ICSharpCode.SharpZipLib.Core;
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces(typeof(_ICLS_IVAWS))]
    [Guid("71b1d7f9-b14c-4c66-b180-3dd2fd07b354")]
    [ComVisible(true)]
    [ProgId("ZENSAFEN.CLS_IVAWS")]
    public partial class CLS_IVAWS : _ICLS_IVAWS
    {
        /// <summary>
        /// Read by SetTokenAuth, which takes the credentials and endpoints from the attributes of
        /// the element whose id is TokenAuth.
        /// </summary>
        public string ConfigXML { get; set; }



        /// <summary>
        /// Sent as client_secret by Login, and after "Bearer " as the Authorization header of
        /// CheckContract.
        /// </summary>
        public string Password { get; set; }
        /// <summary>
        /// Sent as client_id by Login.
        /// </summary>
        public string Username { get; set; }
        /// <summary>
        /// Target of Login's POST.
        /// </summary>
        public string Endpoint_login { get; set; }
        public string Endpoint_regV3 { get; set; }
        public string Endpoint_accesstoken { get; set; }
        /// <summary>
        /// Shared by WebInit, WebKill, WebGetStatus and WebClose; CallIvaWS tells these calls apart
        /// only by the route header.
        /// </summary>
        public string Endpoint_IvaWS { get; set; }
        /// <summary>
        /// Target of CheckContract's POST.
        /// </summary>
        public string Endpoint_CheckContract { get; set; }
        public string Endpoint_VerificaAttivazione { get; set; }
        public string Endpoint_AttivazioneServizio { get; set; }


        /// <summary>
        /// Set to true by SetTokenAuth once the TokenAuth element has been read; SetTokenAuth never
        /// sets it back to false.
        /// </summary>
        public bool Flag_auth { get; set; }
        /// <summary>
        /// When true, CallIvaWS saves the request as XML before the POST, in a file named
        /// route_stamp_Request.xml, where stamp is the local time to the millisecond as 17 digits.
        /// </summary>
        public bool WriteRequest { get; set; }
        /// <summary>
        /// Same as WriteRequest, but for the reply once it is parsed, ending in _Response.xml.
        /// </summary>
        public bool WriteResponse { get; set; }
        /// <summary>
        /// CallIvaWS passes this to saveRequestAndResponse, which joins it to the file name with no
        /// separator, so the path needs a trailing one; a missing directory is created first.
        /// </summary>
        public string PathRequest { get; set; }
        public string PathResponse { get; set; }
        /// <summary>
        /// Holds the document parsed from ConfigXML by SetTokenAuth, replaced on each call made
        /// with a non-empty ConfigXML.
        /// </summary>
        public XmlDocument Folder { get; set; }

        /// <summary>
        /// Returns the UTF-8 text inflated from Base64 zlib data; a valid Base64 string whose bytes
        /// are not a zlib stream also fails, in the inflater, and comes back unchanged, so a caller
        /// cannot tell a failure from plain input.
        /// </summary>
        public string DeCompress(string text)
        {
            try
            {
                // The text is Base64 of the compressed bytes; text that is not Base64 ends in the
                // catch and is returned as it is.
                MemoryStream input = new MemoryStream(Convert.FromBase64String(text));
                // Only input is disposed by the using block; outputStream is left to the garbage
                // collector.
                var outputStream = new MemoryStream();

                using (var inputStream = input)
                using (var decompressor = new ICSharpCode.SharpZipLib.Zip.Compression.Streams.InflaterInputStream(
                    inputStream))
                    decompressor.CopyTo(outputStream);

                // ToArray copies the whole buffer whatever the stream position is.
                var decompressedData = outputStream.ToArray();
                // Bytes that are not valid UTF-8 become replacement characters instead of raising
                // an error.
                return System.Text.Encoding.UTF8.GetString(decompressedData);
            }
            catch(Exception e)
            {
                // Includes a null text, since FromBase64String throws on null.
                return text;
            }
            
        }

        /// <summary>
        /// Unlike DeCompress, failures propagate: text that is not Base64 throws FormatException
        /// and null throws ArgumentNullException; for example "QUJD" gives "ABC".
        /// </summary>
        public string DecodeBase64(string text)
        {
            var valueBytes = System.Convert.FromBase64String(text);
            return Encoding.UTF8.GetString(valueBytes);
        }

        /// <summary>
        /// The Base64 text of the file, one byte per character.
        /// </summary>
        public byte[] base64Bynary(byte[] file)
        {
            // The output length is 4 × ceil(n/3), so 5 input bytes give 8 Base64 characters and
            // therefore 8 bytes.
            return Encoding.ASCII.GetBytes(Convert.ToBase64String(file));
        }

        /// <summary>
        /// SHA-256 of the text's ASCII bytes, as lowercase hex with no separators.
        /// </summary>
        public string getHashSha256(string text)
        {
            // Characters outside ASCII are encoded as '?', so texts that differ only in such
            // characters, like "è" and "?", hash the same; a null text throws.
            using (SHA256 sha = SHA256.Create())
            {
                // The "x2" format pads each byte to two digits (0x0A becomes "0a"), so the 32-byte
                // digest always gives 64 characters.
                return string.Concat(sha.ComputeHash(Encoding.ASCII.GetBytes(text)).Select(b => b.ToString("x2")));
            }
        }
    }
}
namespace ZENSAFEN
{
    using Newtonsoft.Json;
    using System.Runtime.InteropServices;
    using System;
    using System.Collections.Generic;
    using System.Text;
    using System.Xml;
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _CheckContractRequestDTO
    {
        string key { get; set; }
    }


    /// <summary>
    /// CheckContract compares status with the texts "200" and "202", and on an exception that has
    /// an inner exception it writes that exception's message here.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _CheckContractResponseDTO
    {
        string status { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _LoginRequestDTO
    {
        string versioneservizio { get; set; }
        string aziendaId { get; set; }
        string idCorrelation { get; set; }
        string idRequest { get; set; }
        string agyoId { get; set; }
        bool flagContratto { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _LoginResponseDTO
    {
        string accessToken { get; set; }
        string refreshToken { get; set; }
        string token { get; set; }
        string agyoId { get; set; }
        bool attivazioneServizio { get; set; }
        string token_type { get; set; }
        string access_token { get; set; }
        string expires_in { get; set; }
        string refresh_token { get; set; }
    }

    /// <summary>
    /// CLS_IVAWS sets ClassInterfaceType.None and implements only this interface, so COM callers
    /// reach it through these members; public methods left out here, such as SetTokenAuth and
    /// SearchNode, are not in it.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICLS_IVAWS
    {
        string ConfigXML { get; set; }
        string Password { get; set; }
        string Username { get; set; }
        string Endpoint_login { get; set; }
        string Endpoint_regV3 { get; set; }
        string Endpoint_accesstoken { get; set; }
        string Endpoint_IvaWS { get; set; }
        string Endpoint_CheckContract { get; set; }
        string Endpoint_VerificaAttivazione { get; set; }
        string Endpoint_AttivazioneServizio { get; set; }
        bool Flag_auth { get; set; }
        bool WriteRequest { get; set; }
        bool WriteResponse { get; set; }
        string PathRequest { get; set; }
        string PathResponse { get; set; }
        /// <summary>
        /// Passing by ref lets the call hand back a new reply object; Login also returns its error
        /// text through error.
        /// </summary>
        void Login(ref LoginRequestDTO ReqObj, ref LoginResponseDTO RespObj, ref string error);
        void WebInit(ref WebInitRequestDTO ReqObj, ref WebInitResponseDTO RespObj);
        void WebKill(ref WebKillRequestDTO ReqObj, ref WebKillResponseDTO RespObj);
        void WebGetStatus(ref WebGetStatusRequestDTO ReqObj, ref WebGetStatusResponseDTO RespObj);
        void WebClose(ref WebCloseRequestDTO ReqObj, ref WebCloseResponseDTO RespObj);
        void CheckContract(ref CheckContractRequestDTO ReqObj, ref CheckContractResponseDTO RespObj);
        string getHashSha256(string text);
        string DeCompress(string text);
        string DecodeBase64(string text);
        byte[] base64Bynary(byte[] file);
    }

}
namespace ZENSAFEN
{
    using Newtonsoft.Json;
    using RestSharp;
    using System;
    using System.Runtime.InteropServices;
    [Guid("C964B010-168E-4223-876F-C449B165F85D")]
    public partial class LoginRequestDTO
    {
        public string m_codicefiscale { get; set; }
        public string m_client_id { get; set; }
        public string m_client_secret { get; set; }
        public string grant_type { get; set; }
        //        "codicefiscale": "codice fiscale",
        //  "client_id": "id relativo al servizio",
        //  "client_secret": "password del servizio",
        //  "grant_type": "client_credentials"
    }

    [Guid("84A1B974-C34E-44B9-A476-9CF00B67F864")]
    public partial class LoginResponseDTO
    {
        public string token_type { get; set; }
        public string access_token { get; set; }
        /// <summary>
        /// expires_in is a string property, so Json.NET stores a numeric value from the reply as
        /// its text, for example 3600 as "3600".
        /// </summary>
        public string expires_in { get; set; }
        public string refresh_token { get; set; }
    }

}
namespace ZENSAFEN
{
    using Newtonsoft.Json;
    using System.Runtime.InteropServices;
    using System;
    using System.Collections.Generic;
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _WebCloseRequestDTO
    {
        string IDDich { get; set; }
        string PrintMode { get; set; }
        string TeleMode { get; set; }
        string NotDelete { get; set; }
        string SHA { get; set; }
        string DataOutList { get; set; }
        string DataOutFormat { get; set; }
        string DataOutMode { get; set; }
        string IDSystem { get; set; }
        string IDSimulation { get; set; }
        string TokenAuth { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _WebCloseResponseDTO
    {
        string Blob { get; set; }
        string DataOut { get; set; }
        string DtSave { get; set; }
        string Pdf { get; set; }
        string Response { get; set; }
        string ResponseHTML { get; set; }
        string ServiceError { get; set; }
        string ServiceState { get; set; }
        string SheetList { get; set; }
        string State { get; set; }
        string Tele { get; set; }
        string UsrSave { get; set; }
        string Version { get; set; }
        string VersionService { get; set; }
    }
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _WebGetStatusRequestDTO
    {
        string IDDich { get; set; }
        string SHA { get; set; }
        string IDSystem { get; set; }
        string TokenAuth { get; set; }
    }
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _WebGetStatusResponseDTO
    {
        object Dialog { get; set; }
        string DtSave { get; set; }
        string ServiceError { get; set; }
        /// <summary>
        /// ServiceState is an int here and in the WebInit and WebKill replies, but a string in
        /// _WebCloseResponseDTO.
        /// </summary>
        int ServiceState { get; set; }
        string State { get; set; }
        string UsrSave { get; set; }
        string Mail { get; set; }
        string Url { get; set; }
    }
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _WebInitRequestDTO
    {
        string IDDich { get; set; }
        string Track { get; set; }
        string DichType { get; set; }
        string DichInfo { get; set; }
        string Token { get; set; }
        string TrackParam { get; set; }
        string TrackType { get; set; }
        string Blob { get; set; }
        string IDSystem { get; set; }
        string IDSimulation { get; set; }
        string TokenAuth { get; set; }
        string ExtraParams { get; set; }
    }
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _WebInitResponseDTO
    {
        /// <summary>
        /// Declared string[] here and in WebInitResponseDTO, while _WebGetStatusResponseDTO has object.
        /// </summary>
        string[] Dialog { get; set; }
        string WebKill { get; set; }
        string DtSave { get; set; }
        string Expires { get; set; }
        string IDDich { get; set; }
        string SHA { get; set; }
        string ServiceError { get; set; }
        int ServiceState { get; set; }
        string State { get; set; }
        string UsrSave { get; set; }
        string Version { get; set; }
        string VersionService { get; set; }
        string WebUrl { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _WebKillRequestDTO
    {
        string IDDich { get; set; }
        string DichType { get; set; }
        string SHA { get; set; }
        string IDSystem { get; set; }
        string TokenAuth { get; set; }
    }
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _WebKillResponseDTO
    {
        string ServiceError { get; set; }
        int ServiceState { get; set; }
    }
}
