/*
 * Provides a COM-visible client for a set of REST services. Login authenticates in two token
 * steps, finds the company's agyoId, and leaves the results in shared fields. Along the way it may
 * build a proxy from an XML file next to the assembly, fetches a nonce, trades a SHA-256 digest
 * for a v2 token, and swaps that for a v3 access token. objAuth and objReq then supply the token,
 * user id, app name, agyoId and request ids to every later header and body, so Login must succeed
 * before the upload and state-check calls. Login reports failure through its error argument, while
 * the two file calls throw.
 */
using System;
using System.Net;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Runtime.InteropServices;
using NLog;
using RestSharp;
using ICSharpCode.SharpZipLib.Zip.Compression.Streams;
using System.Net.Security;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.IO;
using System.Runtime.Serialization.Json;
using System.Xml;
using TeamSystem.Alyante.Security;
using System.Runtime.CompilerServices;

namespace TORVAVAN
{
    /// <summary>
    /// With ClassInterfaceType.None, COM clients reach this class only through _ICLS_FISCLINKWS.
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CGCLS_FISCLINKWS : _ICLS_FISCLINKWS
    {
        /// <summary>
        /// The caller sets these through the properties before Login; endpoint_login serves both
        /// the v2 and v3 token calls.
        /// </summary>
        private string username = "";
        private string password = "";
        private string endpoint_login = "";
        private string endpoint_regV3 = "";
        private string endpoint_FisclinkWS = "";

        private static NLog.Logger logger = NLog.LogManager.GetCurrentClassLogger();
        /// <summary>
        /// Stays null unless Login finds a proxy config file with one of the accepted proxy types.
        /// </summary>
        private WebProxy proxy = null;

        /// <summary>
        /// Sent as appName in the upload body and copied into objAuth.appName by Login, where the
        /// headers and state body read it.
        /// </summary>
        string appName = "TS010";

        /// <summary>
        /// The v2 token from Login, handed back to the caller as RespObj.token.
        /// </summary>
        string SecurityToken = null;

        /// <summary>
        /// Replaced with a new client on every upload and state call.
        /// </summary>
        RestClient clientFiscalCommunication;

        /// <summary>
        /// Shared auth state. securityToken first holds the v2 token, which getAccessTokenV3 posts.
        /// Login then overwrites it with the v3 access token, and all later requests use that
        /// token.
        /// </summary>
        AuthObject objAuth = new AuthObject();
        /// <summary>
        /// Request and correlation ids, filled by Login and copied into every X-Request-ID and
        /// X-Correlation-ID header.
        /// </summary>
        ReqObject objReq = new ReqObject();


        private static readonly DateTime Epoch = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);



        public string Username
        {
            get { return username; }
            set { username = value; }
        }

        public string Password
        {
            get { return password; }
            set { password = value; }
        }


        public string Endpoint_login
        {
            get { return endpoint_login; }
            set { endpoint_login = value; }
        }

        public string Endpoint_regV3
        {
            get { return endpoint_regV3; }
            set { endpoint_regV3 = value; }
        }

        public string Endpoint_FisclinkWS
        {
            get { return endpoint_FisclinkWS; }
            set { endpoint_FisclinkWS = value; }
        }

        /// <summary>
        /// Decodes Base64 text and reads the bytes as UTF-8; malformed input makes FromBase64String
        /// throw a FormatException.
        /// </summary>
        public string DecodeBase64(string value)
        {
            var valueBytes = System.Convert.FromBase64String(value);
            return System.Text.Encoding.UTF8.GetString(valueBytes, 0, valueBytes.Length);
        }

        /// <summary>
        /// Base64-decodes the input, inflates it as a zlib stream, and reads the result as text.
        /// </summary>
        public string DeCompress(string compressedString)
        {
            byte[] compressedBytes = System.Convert.FromBase64String(compressedString);

            InflaterInputStream inflater = new InflaterInputStream(new MemoryStream(compressedBytes));
            return new StreamReader(inflater).ReadToEnd();
        }

        /// <summary>
        /// CallerMemberName fills in the calling member's name at the call site, so the log lines
        /// begin with the method that wrote them.
        /// </summary>
        public static string GetCurrentMethod([CallerMemberName] string caller = null)
        {
            return caller;
        }

        /// <summary>
        /// Returns the ASCII bytes of the Base64 text rather than the decoded data: 3 input bytes
        /// give 4 output bytes, and 4 give 8, since each started group of 3 becomes 4 characters.
        /// </summary>
        public byte[] base64Bynary(byte[] file)
        {
            char[] base64Chars = Convert.ToBase64String(file).ToCharArray();
            byte[] resultbyte = new byte[base64Chars.Length];
            for (int i = 0; i < base64Chars.Length; i++)
            {
                resultbyte[i] = (byte)base64Chars[i];
            }

            return resultbyte;
        }

        /// <summary>
        /// Builds lowercase hex two characters per byte, so a SHA-256 result is always 64
        /// characters.
        /// </summary>
        private static string CalculateSHA256(byte[] bytes)
        {
            SHA256Managed sha = new SHA256Managed();
            byte[] hash = sha.ComputeHash(bytes);
            string result = string.Empty;
            foreach (byte x in hash)
            {
                result += string.Format("{0:x2}", x);
            }
            return result;
        }

        public string getHashSha256(string text)
        {
            // Encoding.ASCII replaces any non-ASCII character with '?', so different accented
            // inputs can hash the same.
            byte[] bytes = Encoding.ASCII.GetBytes(text);
            return CalculateSHA256(bytes);
        }

        /// <summary>
        /// Runs the whole authentication chain in a fixed order: proxy, ids, nonce, v2 token, v3
        /// token, agyoId. Any exception ends in the outer catch, which only sets error, so callers
        /// must check error instead of expecting a throw.
        /// </summary>
        public void Login(ref LoginRequestDTO ReqObj, ref LoginResponseDTO RespObj, ref string error)
        {
            try
            {
                logger.Debug("Start - FISCLINKWS");
                string path = GetType().Assembly.Location;
                string dir = System.IO.Path.GetDirectoryName(path);

                // The proxy file is looked for in a sibling folder, found by swapping that folder
                // name in the assembly's own path.
                dir = dir.Replace("FINANCE", "FRAMEWORK");

                string configFile = System.IO.Path.Combine(dir, "ProxyConfig.xml");
                if (System.IO.File.Exists(configFile))
                {
                    var xml = System.IO.File.ReadAllText(System.IO.Path.Combine(dir, "ProxyConfig.xml"));
                    XmlDocument doc = new XmlDocument();
                    doc.LoadXml(xml);

                    // Only the three HTTP-style types create a proxy; any other value leaves proxy
                    // null.
                    var type = doc.SelectSingleNode("proxyconfig/type").InnerText;

                    if (type == "CURLPROXY_HTTP" ||
                        type == "CURLPROXY_HTTP_1_0" ||
                        type == "CURLPROXY_HTTPS"
                        )
                    {
                        string url = doc.SelectSingleNode("proxyconfig/url").InnerText;
                        if (!string.IsNullOrEmpty(url))
                            url = url.Replace("http://", "").Replace("https://", "");

                        string port = doc.SelectSingleNode("proxyconfig/port").InnerText;

                        string user = doc.SelectSingleNode("proxyconfig/user").InnerText;
                        string pwd = doc.SelectSingleNode("proxyconfig/pwd").InnerText;

                        // An empty port defaults to 80; a non-numeric port makes int.Parse throw,
                        // which ends Login with error set.
                        proxy = new WebProxy(url, string.IsNullOrEmpty(port) ? 80 : int.Parse(port));

                        // Credentials are set only when both user and pwd are present. The stored
                        // pwd is Base64-decoded and then passed through XORDecrypt.
                        if (!string.IsNullOrEmpty(user) && !string.IsNullOrEmpty(pwd))
                        {
                            pwd = DecodeBase64(pwd);

                            TeamSystem.Alyante.Security.PasswordStorage PassStore = new TeamSystem.Alyante.Security.PasswordStorage();
                            proxy.Credentials = new System.Net.NetworkCredential(user, PassStore.XORDecrypt(pwd));
                        }
                    }

                }
                // An empty id is replaced by a new GUID; a null id is kept, because null does not
                // equal "".
                objReq.idCorrelation = ReqObj.idCorrelation == "" ? System.Guid.NewGuid().ToString() : ReqObj.idCorrelation;
                objReq.idRequest = ReqObj.idRequest == "" ? System.Guid.NewGuid().ToString() : ReqObj.idRequest;

                // Adds TLS 1.2 to the process-wide protocol set without removing the protocols
                // already enabled.
                ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;

                var loginClient = new RestClient(endpoint_login) { Proxy = proxy };

                // Default headers copy the values present now, so objAuth fields that are still
                // unset here go out empty on the login calls.
                AddDefaultHeaderParameters(loginClient, "application/json", false);

                // ottengo il nonce
                var request = new RestRequest("/v2/nonces", Method.POST);
                request.RequestFormat = DataFormat.Json;
                request.AddJsonBody(new { id = Username });

                IRestResponse response = loginClient.Execute(request);

                // Any status other than 200 stops the chain before the digest is built.
                if (response.StatusCode != HttpStatusCode.OK)
                {
                    string msgerr = "Si è verificato un errore, i parametri utilizzati non sono corretti ";
                    logger.Error(CGCLS_FISCLINKWS.GetCurrentMethod() + ": " + string.Format("Errore: '{0}' => '{1}'", response.StatusCode, msgerr));

                    throw new Exception(msgerr);
                }

                // The content is turned into UTF-16 bytes, which the JSON serializer detects when
                // it reads the stream.
                var stream = new MemoryStream(Encoding.Unicode.GetBytes(response.Content));

                var nonceSerializer = new DataContractJsonSerializer(typeof(NonceObject));
                NonceObject oNonceResponse = (NonceObject)nonceSerializer.ReadObject(stream);

                // The digest is SHA256hex(SHA256hex(lowercase user + lowercase password) + nonce),
                // so the password itself is never sent and each nonce gives a new digest.
                string digest = getHashSha256(getHashSha256(Username.ToLower() + Password.ToLower()) + oNonceResponse.nonce);

                // **** token v2 [start] ****
                request = new RestRequest("/v2/tokens", Method.POST);
                request.RequestFormat = DataFormat.Json;
                request.AddJsonBody(new { id = Username, digest = digest });

                response = loginClient.Execute(request);

                if (response.StatusCode != HttpStatusCode.OK)
                {
                    string msgerr = "Si è verificato un errore nell'autenticazione";
                    logger.Error(CGCLS_FISCLINKWS.GetCurrentMethod() + ": " + string.Format("Errore: '{0}' => '{1}'", response.StatusCode, msgerr));

                    throw new Exception(msgerr);
                }

                stream = new MemoryStream(Encoding.Unicode.GetBytes(response.Content));

                var tokenSerializer = new DataContractJsonSerializer(typeof(TokenObject));
                TokenObject token = (TokenObject)tokenSerializer.ReadObject(stream);


                SecurityToken = token.accessToken;

                objAuth.securityToken = SecurityToken;
                objAuth.id = Username;
                objAuth.appName = appName;

                // **** token v2 [end] ****
                // ottengo le info sull'agyoillid X290

                ReqObj.versioneservizio = "1.0";

                // A non-empty agyoId passed in by the caller is kept; RegV3 queries the registry
                // only when it is empty.
                string agyoid = RespObj.agyoId;

                string accesstokenV3 = "";
                string refreshtokenv3 = "";

                try
                {
                    getAccessTokenV3(ref accesstokenV3, ref refreshtokenv3, ref error);

                    RespObj.token = SecurityToken;
                    RespObj.accessToken = accesstokenV3;
                    RespObj.refreshToken = refreshtokenv3;

                    // Swapped only after the v3 call, because getAccessTokenV3 posts the v2 token
                    // held here. From now on every bearer header carries the v3 token.
                    objAuth.securityToken = accesstokenV3; //v3
                    RegV3(ReqObj.aziendaId, ref agyoid, ref error);

                    RespObj.agyoId = agyoid;

                    objAuth.agyoId = RespObj.agyoId;
                }
                catch (Exception e)
                {
                    // Rethrows with the message only, which the outer catch copies into error.
                    throw new Exception(e.Message);
                }
            }
            catch (Exception e)
            {
                error = e.Message;
                logger.Error(CGCLS_FISCLINKWS.GetCurrentMethod() + ": " + error);
            }

        }

        /// <summary>
        /// Trades the v2 token in objAuth.securityToken for an expiring v3 access token and refresh
        /// token. Any failure, including a non-200 status, unreadable JSON or an empty access
        /// token, becomes the same generic exception.
        /// </summary>
        private void getAccessTokenV3(ref string accesstoken, ref string refreshtoken, ref string error)
        {
            try
            {
                error = "";

                accesstoken = "";
                refreshtoken = "";

                ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;

                var loginClient = new RestClient(endpoint_login) { Proxy = proxy };

                AddDefaultHeaderParameters(loginClient, "application/json");

                var request = new RestRequest("/v3/tokens?type=expiring", Method.POST);
                request.RequestFormat = DataFormat.Json;
                request.AddJsonBody(new { securityToken = objAuth.securityToken });

                IRestResponse response = loginClient.Execute(request);

                if (response.StatusCode != HttpStatusCode.OK)
                {
                    logger.Error(CGCLS_FISCLINKWS.GetCurrentMethod() + ": " + string.Format("Errore: '{0}' ", response.StatusCode));
                    throw new Exception("Errore: parametri utilizzati non corretti");
                }

                var stream = new MemoryStream(Encoding.Unicode.GetBytes(response.Content));

                var serializer = new DataContractJsonSerializer(typeof(TokenObject));
                TokenObject token = (TokenObject)serializer.ReadObject(stream);

                accesstoken = token.accessToken;
                refreshtoken = token.refreshToken;

                if(accesstoken == "" || accesstoken == null)
                {
                    throw new Exception("Errore: autorizzazione non valida ");
                }

            }
            catch 
            {
                throw new Exception("Errore: autorizzazione non valida");
            }
        }

        /// <summary>
        /// Looks up the company by tax id only when agyoID is empty, and takes the id of the first
        /// item on the first page of up to 20. The bearer header carries objAuth.securityToken,
        /// which Login has already set to the v3 token.
        /// </summary>
        private void RegV3(string aziendaId, ref string agyoID, ref string error)
        {

            if (agyoID == null || agyoID == "")
            {//se non si individua il codice siste utilizzo quello impostato (Es. per intrastat)
                try
                {
                    error = "";
                    agyoID = "";

                    ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;

                    var registryClient = new RestClient(endpoint_regV3) { Proxy = proxy };

                    AddDefaultHeaderParameters(registryClient, "application/json", true);

                    var request = new RestRequest("/v3/items/", Method.GET);
                    request.RequestFormat = DataFormat.Json;

                    request.AddQueryParameter("fulltext.classifiers", "COMPANY");
                    request.AddQueryParameter("identifier.taxId", aziendaId);
                    request.AddQueryParameter("identifier.taxRegion", "IT");
                    request.AddQueryParameter("packageType", "BASE");
                    request.AddQueryParameter("pagination.itemsPerPage", "20");
                    request.AddQueryParameter("pagination.pageNumber", "0");

                    IRestResponse response = registryClient.Execute(request);

                    if (response.StatusCode != HttpStatusCode.OK)
                    {
                        string msgerr = string.Format("Errore nella richiesta: '{0}' ", response.StatusCode);

                        throw new Exception(msgerr);
                    }

                    Newtonsoft.Json.Linq.JObject json = Newtonsoft.Json.JsonConvert.DeserializeObject(response.Content) as Newtonsoft.Json.Linq.JObject;


                    // A count of zero stops the lookup. Otherwise the id is read from
                    // items[0].item.base.id and checked for emptiness.
                    if ((Int32)json["totalItems"] == 0)
                    {
                        throw new Exception("Errore nel recupero dell'agyoId con i parametri utilizzati");
                    }

                    //recupero dell'agyoId
                    agyoID = json.SelectToken("items[0].item.base.id").ToString();

                    //Controllo  l'agyoId
                    if (agyoID == null || agyoID == "")
                    {
                        throw new Exception("Errore nel recupero dell'agyoId ");
                    }

                }
                catch (Exception e)
                {
                    // Logs the error and rethrows with the message only, which Login's catches
                    // pass on into error.
                    logger.Error(CGCLS_FISCLINKWS.GetCurrentMethod() + ": " + e.Message);
                    throw new Exception(e.Message);
                }
            }
        }

        /// <summary>
        /// Needs a completed Login, because the body and headers take their token, user id, agyoId
        /// and request ids from objAuth and objReq. On success RespObj is replaced with the parsed
        /// reply.
        /// </summary>
        public void FiscalLink_UploadRequest(FiscalCommunicationDTO fiscalCommunication, ref FiscalCommunicationUploadResponseDTO RespObj)
        {
            string logStr = "";
            try
            {
                clientFiscalCommunication = new RestClient(endpoint_FisclinkWS) { Proxy = proxy };

                // These ServicePointManager settings are process-wide, so they also affect other
                // HTTP calls in the same process.
                ServicePointManager.Expect100Continue = true;
                ServicePointManager.DefaultConnectionLimit = 999999;
                ServicePointManager.SecurityProtocol |= SecurityProtocolType.Tls12;

                var request = CreateFiscalCommunicationUploadRestRequest(fiscalCommunication);

                var response = clientFiscalCommunication.Execute(request);

                logStr += $" - '{response.StatusCode}' - ";

                // Statuses 200, 201 and 202 count as success; anything else throws.
                if (IsResponseOk(response))
                {
                    RespObj = FiscalCommunicationUploadResponseDTO.FromJson(response.Content);

                    logger.Debug(CGCLS_FISCLINKWS.GetCurrentMethod() + logStr);

                }
                else
                {
                    throw new Exception("Errore ");
                }
            }
            catch
            {
                // Every failure, including a JSON parse error, is rethrown with only the logged
                // status text.
                logger.Error(CGCLS_FISCLINKWS.GetCurrentMethod() + logStr);
                throw new Exception("Si è verificato un errore: " + logStr);
            }
        }

        /// <summary>
        /// Combines the caller's file fields with the session's app name, user id and token into
        /// the JSON body for /flussoCompletoAdempimenti.
        /// </summary>
        private RestRequest CreateFiscalCommunicationUploadRestRequest(FiscalCommunicationDTO fiscalCommunication)
        {
            FiscalCommunicationUploadRequestDTO body = new FiscalCommunicationUploadRequestDTO
                                                        {
                                                        appName = appName,
                                                        transmitter = fiscalCommunication.transmitterId,
                                                        sender = fiscalCommunication.senderId,
                                                        contentNotNull = true,
                                                        id = objAuth.id,
                                                        fileName = fiscalCommunication.fileName,
                                                        base64FileContent = fiscalCommunication.fileContent,
                                                        securityToken = objAuth.securityToken,
                                                        codiceFiscale = fiscalCommunication.companyFiscalCode,
                                                        codiceFiscaleFirmatario = fiscalCommunication.signatoryFiscalCode,
                                                        pinFirmatario = fiscalCommunication.signatoryPin,
                                                    };

            var request = new RestRequest("/flussoCompletoAdempimenti", Method.POST);

            AddHeaderParameters(request, "application/json");
            request.AddParameter("application/json", body.ToJson(), ParameterType.RequestBody);

            return request;
        }

        /// <summary>
        /// Posts the hubId from an earlier upload and replaces the ref argument with the parsed
        /// state. This method does not add the TLS 1.2 flag itself; the process-wide setting from
        /// Login stays in effect.
        /// </summary>
        public void FiscalLink_CheckStateRequest(string hubId, ref FiscalCommunicationStateResponseDTO fiscalCommunicationStateGetResponse)
        {
            string logStr = "";
            try
            {
                var request = CreateFiscalCommunicationStateRestRequest(hubId);

                clientFiscalCommunication = new RestClient(endpoint_FisclinkWS) { Proxy = proxy };

                var response = clientFiscalCommunication.Execute(request);

                logStr += $" - '{response.StatusCode}' - ";

                if (IsResponseOk(response))
                {
                    fiscalCommunicationStateGetResponse = FiscalCommunicationStateResponseDTO.FromJson(response.Content);

                    logger.Debug(CGCLS_FISCLINKWS.GetCurrentMethod() + logStr);
                }
                else
                {
                    throw new Exception("Errore ");
                }
            }
            catch
            {
                logger.Error(CGCLS_FISCLINKWS.GetCurrentMethod() + logStr );
                throw new Exception("Si è verificato un errore: " + logStr);
            }
        }

        /// <summary>
        /// The body takes appName, id and token from objAuth, so it uses the values Login stored.
        /// </summary>
        private RestRequest CreateFiscalCommunicationStateRestRequest(string hubId)
        {
            var restRequest = new RestRequest("/files/invioFileData", Method.POST);
            AddHeaderParameters(restRequest, "application/json");

            FiscalCommunicationStateRequestDTO body = new FiscalCommunicationStateRequestDTO
                                                        {
                                                        appName = objAuth.appName,
                                                        id = objAuth.id,
                                                        securityToken = objAuth.securityToken,
                                                        hubId = hubId,
                                                    };

            restRequest.AddParameter("application/json", body.ToJson(), ParameterType.RequestBody);

            return restRequest;
        }
                
        /// <summary>
        /// Adds headers to one request, reading objAuth and objReq at build time, so they carry the
        /// v3 token and agyoId stored by Login.
        /// </summary>
        private void AddHeaderParameters(RestRequest request, string acceptFormat)
        {
            request.AddHeader("Accept", "*/*");
            request.AddHeader("ContentType", acceptFormat + "; charset=UTF8");

            // Aggiunti per V3
            request.AddHeader("Authorization", "Bearer " + objAuth.securityToken);
            request.AddHeader("User-Agent", "TSEnterprise"); //valore deve essere fisso 
            request.AddHeader("X-App-Name", objAuth.appName); //SENTRY, SYMPLIFY, ecc
            request.AddHeader("X-App-Version", "1.0"); //numerico

            request.AddHeader("X-User-ID", objAuth.id); //identificativo unico assegnato all'utente, corriponde a ts_userid
            request.AddHeader("X-Item-ID", objAuth.agyoId); //identificativo univico dell'organizzazione di reputation
            request.AddHeader("X-Request-ID", objReq.idRequest); //id univico dell richiesta -> guid usado nei post
            request.AddHeader("X-Correlation-ID", objReq.idCorrelation); //id usate per raggruppare le richisete in rampe di sviluppo o test
        }

        /// <summary>
        /// Sets headers on the client itself, so every request it executes sends them. The bearer
        /// token is added only when with_token is true.
        /// </summary>
        private void AddDefaultHeaderParameters(RestClient client, string acceptFormat, bool with_token = false)
        {
            client.AddDefaultHeader("Accept", "*/*");
            client.AddDefaultHeader("ContentType", acceptFormat + "; charset=UTF8");
            
            if (with_token)
            {
                client.AddDefaultHeader("Authorization", "Bearer " + objAuth.securityToken);
            }

            client.AddDefaultHeader("User-Agent", "TSEnterprise");
            client.AddDefaultHeader("X-User-ID", Username);
            client.AddDefaultHeader("X-App-Name", objAuth.appName);
            client.AddDefaultHeader("X-App-Version", "1.0");

            client.AddDefaultHeader("X-User-ID", objAuth.id); //identificativo unico assegnato all'utente, corriponde a ts_userid
            client.AddDefaultHeader("X-Item-ID", objAuth.agyoId); //identificativo univico dell'organizzazione di reputation
            client.AddDefaultHeader("X-Request-ID", objReq.idRequest); //id univico dell richiesta -> guid usado nei post
            client.AddDefaultHeader("X-Correlation-ID", objReq.idCorrelation); //id usate per raggruppare le richisete in rampe di sviluppo o test
        }

        /// <summary>
        /// Treats 200, 201 and 202 as success.
        /// </summary>
        private bool IsResponseOk(IRestResponse response)
        {
            return response.StatusCode == HttpStatusCode.OK || response.StatusCode == HttpStatusCode.Accepted || response.StatusCode == HttpStatusCode.Created; 

        }

        /// <summary>
        /// Turns a request into a one-line JSON string for logging: resource, parameters with
        /// readable type names, method name, and the full URI built by the client.
        /// </summary>
        private string SerializeRequestTolog(RestRequest request, RestClient client)
        {

            var modRequest = new
            {
                resource = request.Resource,
                // Parameters are custom anonymous objects in order to have the parameter type as a nice string
                // otherwise it will just show the enum value
                parameters = request.Parameters.Select(parameter => new
                {
                    name = parameter.Name,
                    value = parameter.Value,
                    type = parameter.Type.ToString()
                }),
                // ToString() here to have the method as a nice string otherwise it will just show the enum value
                method = request.Method.ToString(),
                // This will generate the actual Uri used in the request
                uri = client.BuildUri(request),
            };

            string serializedRequest = $"Request: {Newtonsoft.Json.JsonConvert.SerializeObject(modRequest)}";

            return serializedRequest;
        }
    }
}
