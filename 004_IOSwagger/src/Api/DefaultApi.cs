using System;
using System.Collections.Generic;
using System.Linq;
using RestSharp;
using IO.Swagger.Client;
using IO.Swagger.Model;

namespace IO.Swagger.Api
{
    /// <summary>
    /// The operations of IDefaultApi over ApiClient: each is a POST to its path with the body as
    /// JSON and the token in X-TS-Token; a reply that is not 2xx is thrown through ExceptionFactory.
    /// </summary>
    public class DefaultApi : IDefaultApi
    {
        public DefaultApi(string basePath)
        {
            Configuration = new Configuration(basePath);
            ExceptionFactory = Configuration.DefaultExceptionFactory;
        }

        public Configuration Configuration { get; set; }

        public ExceptionFactory ExceptionFactory { get; set; }

        public string GetBasePath()
        {
            return Configuration.BasePath;
        }

        private ApiResponse<T> ToApiResponse<T>(string methodName, IRestResponse response)
        {
            Exception exception = ExceptionFactory == null ? null : ExceptionFactory(methodName, response);
            if (exception != null)
                throw exception;
            return new ApiResponse<T>((int)response.StatusCode,
                response.Headers.ToDictionary(h => h.Name, h => h.Value.ToString()),
                (T)Configuration.ApiClient.Deserialize(response, typeof(T)));
        }

        private ApiResponse<T> Call<T>(string methodName, string path, string xTSToken, object body)
        {
            return ToApiResponse<T>(methodName, Configuration.ApiClient.CallApi(path, xTSToken, body));
        }

        private async System.Threading.Tasks.Task<ApiResponse<T>> CallAsync<T>(string methodName, string path, string xTSToken, object body)
        {
            return ToApiResponse<T>(methodName, await Configuration.ApiClient.CallApiAsync(path, xTSToken, body));
        }

        /// <summary>
        /// The company id for a company code: {"cod_company": n} answered by {"id_company": n}.
        /// </summary>
        public int AdminGetDataUsers (string xTSToken, int codCompany)
        {
            var body = new Dictionary<string, int> { { "cod_company", codCompany } };
            return Convert.ToInt32(Call<Dictionary<string, object>>("AdminGetDataUsers", "/admin/getDataUsers", xTSToken, body).Data["id_company"]);
        }

        public AuthToken AdminAuthLoginPost (PolyedroUser body)
        {
            return AdminAuthLoginPostWithHttpInfo(body).Data;
        }

        public ApiResponse<AuthToken> AdminAuthLoginPostWithHttpInfo (PolyedroUser body)
        {
            return Call<AuthToken>("AdminAuthLoginPost", "/admin/auth/login", null, body);
        }

        public async System.Threading.Tasks.Task<AuthToken> AdminAuthLoginPostAsync (PolyedroUser body)
        {
            return (await AdminAuthLoginPostAsyncWithHttpInfo(body)).Data;
        }

        public System.Threading.Tasks.Task<ApiResponse<AuthToken>> AdminAuthLoginPostAsyncWithHttpInfo (PolyedroUser body)
        {
            return CallAsync<AuthToken>("AdminAuthLoginPost", "/admin/auth/login", null, body);
        }

        public List<InlineResponse200> AdminGetVerPost ()
        {
            return AdminGetVerPostWithHttpInfo().Data;
        }

        public ApiResponse<List<InlineResponse200>> AdminGetVerPostWithHttpInfo ()
        {
            return Call<List<InlineResponse200>>("AdminGetVerPost", "/admin/getVer", null, null);
        }

        public async System.Threading.Tasks.Task<List<InlineResponse200>> AdminGetVerPostAsync ()
        {
            return (await AdminGetVerPostAsyncWithHttpInfo()).Data;
        }

        public System.Threading.Tasks.Task<ApiResponse<List<InlineResponse200>>> AdminGetVerPostAsyncWithHttpInfo ()
        {
            return CallAsync<List<InlineResponse200>>("AdminGetVerPost", "/admin/getVer", null, null);
        }

        public ResponseNotificaAnticipi OeRequestDataIntegrationNotificaAnticipiJsonPost (string xTSToken, RichiestaNotificaAnticipi body)
        {
            return OeRequestDataIntegrationNotificaAnticipiJsonPostWithHttpInfo(xTSToken, body).Data;
        }

        public ApiResponse<ResponseNotificaAnticipi> OeRequestDataIntegrationNotificaAnticipiJsonPostWithHttpInfo (string xTSToken, RichiestaNotificaAnticipi body)
        {
            return Call<ResponseNotificaAnticipi>("OeRequestDataIntegrationNotificaAnticipiJsonPost", "/oe/requestDataIntegration/notificaAnticipi.json", xTSToken, body);
        }

        public async System.Threading.Tasks.Task<ResponseNotificaAnticipi> OeRequestDataIntegrationNotificaAnticipiJsonPostAsync (string xTSToken, NotificaAnticipiBody body)
        {
            return (await OeRequestDataIntegrationNotificaAnticipiJsonPostAsyncWithHttpInfo(xTSToken, body)).Data;
        }

        public System.Threading.Tasks.Task<ApiResponse<ResponseNotificaAnticipi>> OeRequestDataIntegrationNotificaAnticipiJsonPostAsyncWithHttpInfo (string xTSToken, NotificaAnticipiBody body)
        {
            return CallAsync<ResponseNotificaAnticipi>("OeRequestDataIntegrationNotificaAnticipiJsonPost", "/oe/requestDataIntegration/notificaAnticipi.json", xTSToken, body?.NotificaAnticipi);
        }

        public ResponseNotificaNotaSpese OeRequestDataIntegrationNotificaNotaSpeseJsonPost (string xTSToken, NotificaSpeseBody body)
        {
            return OeRequestDataIntegrationNotificaNotaSpeseJsonPostWithHttpInfo(xTSToken, body).Data;
        }

        public ApiResponse<ResponseNotificaNotaSpese> OeRequestDataIntegrationNotificaNotaSpeseJsonPostWithHttpInfo (string xTSToken, NotificaSpeseBody body)
        {
            return Call<ResponseNotificaNotaSpese>("OeRequestDataIntegrationNotificaNotaSpeseJsonPost", "/oe/requestDataIntegration/notificaNotaSpese.json", xTSToken, body);
        }

        public async System.Threading.Tasks.Task<ResponseNotificaNotaSpese> OeRequestDataIntegrationNotificaNotaSpeseJsonPostAsync (string xTSToken, NotificaSpeseBody body)
        {
            return (await OeRequestDataIntegrationNotificaNotaSpeseJsonPostAsyncWithHttpInfo(xTSToken, body)).Data;
        }

        public System.Threading.Tasks.Task<ApiResponse<ResponseNotificaNotaSpese>> OeRequestDataIntegrationNotificaNotaSpeseJsonPostAsyncWithHttpInfo (string xTSToken, NotificaSpeseBody body)
        {
            return CallAsync<ResponseNotificaNotaSpese>("OeRequestDataIntegrationNotificaNotaSpeseJsonPost", "/oe/requestDataIntegration/notificaNotaSpese.json", xTSToken, body);
        }

        public ResponseRichiestaAnticipi OeRequestDataIntegrationRichiestaAnticipiJsonPost (string xTSToken, RichiestaCollaboratoriBody body)
        {
            return OeRequestDataIntegrationRichiestaAnticipiJsonPostWithHttpInfo(xTSToken, body).Data;
        }

        public ApiResponse<ResponseRichiestaAnticipi> OeRequestDataIntegrationRichiestaAnticipiJsonPostWithHttpInfo (string xTSToken, RichiestaCollaboratoriBody body)
        {
            return Call<ResponseRichiestaAnticipi>("OeRequestDataIntegrationRichiestaAnticipiJsonPost", "/oe/requestDataIntegration/richiestaAnticipi.json", xTSToken, body);
        }

        public async System.Threading.Tasks.Task<ResponseRichiestaAnticipi> OeRequestDataIntegrationRichiestaAnticipiJsonPostAsync (string xTSToken, RichiestaCollaboratoriBody body)
        {
            return (await OeRequestDataIntegrationRichiestaAnticipiJsonPostAsyncWithHttpInfo(xTSToken, body)).Data;
        }

        public System.Threading.Tasks.Task<ApiResponse<ResponseRichiestaAnticipi>> OeRequestDataIntegrationRichiestaAnticipiJsonPostAsyncWithHttpInfo (string xTSToken, RichiestaCollaboratoriBody body)
        {
            return CallAsync<ResponseRichiestaAnticipi>("OeRequestDataIntegrationRichiestaAnticipiJsonPost", "/oe/requestDataIntegration/richiestaAnticipi.json", xTSToken, body);
        }

        public ResponseCausaliSpesa OeRequestDataIntegrationRichiestaCausaliSpesaJsonPost (string xTSToken, RichiestaCausaliSpesaBody body)
        {
            return OeRequestDataIntegrationRichiestaCausaliSpesaJsonPostWithHttpInfo(xTSToken, body).Data;
        }

        public ApiResponse<ResponseCausaliSpesa> OeRequestDataIntegrationRichiestaCausaliSpesaJsonPostWithHttpInfo (string xTSToken, RichiestaCausaliSpesaBody body)
        {
            return Call<ResponseCausaliSpesa>("OeRequestDataIntegrationRichiestaCausaliSpesaJsonPost", "/oe/requestDataIntegration/richiestaCausaliSpesa.json", xTSToken, body);
        }

        public async System.Threading.Tasks.Task<ResponseCausaliSpesa> OeRequestDataIntegrationRichiestaCausaliSpesaJsonPostAsync (string xTSToken, RichiestaCausaliSpesaBody body)
        {
            return (await OeRequestDataIntegrationRichiestaCausaliSpesaJsonPostAsyncWithHttpInfo(xTSToken, body)).Data;
        }

        public System.Threading.Tasks.Task<ApiResponse<ResponseCausaliSpesa>> OeRequestDataIntegrationRichiestaCausaliSpesaJsonPostAsyncWithHttpInfo (string xTSToken, RichiestaCausaliSpesaBody body)
        {
            return CallAsync<ResponseCausaliSpesa>("OeRequestDataIntegrationRichiestaCausaliSpesaJsonPost", "/oe/requestDataIntegration/richiestaCausaliSpesa.json", xTSToken, body);
        }

        public ResponseAnagraficaCollaboratori OeRequestDataIntegrationRichiestaCollaboratoriJsonPost (string xTSToken, RichiestaCollaboratoriBody body)
        {
            return OeRequestDataIntegrationRichiestaCollaboratoriJsonPostWithHttpInfo(xTSToken, body).Data;
        }

        public ApiResponse<ResponseAnagraficaCollaboratori> OeRequestDataIntegrationRichiestaCollaboratoriJsonPostWithHttpInfo (string xTSToken, RichiestaCollaboratoriBody body)
        {
            return Call<ResponseAnagraficaCollaboratori>("OeRequestDataIntegrationRichiestaCollaboratoriJsonPost", "/oe/requestDataIntegration/richiestaCollaboratori.json", xTSToken, body);
        }

        public async System.Threading.Tasks.Task<ResponseAnagraficaCollaboratori> OeRequestDataIntegrationRichiestaCollaboratoriJsonPostAsync (string xTSToken, RichiestaCollaboratoriBody body)
        {
            return (await OeRequestDataIntegrationRichiestaCollaboratoriJsonPostAsyncWithHttpInfo(xTSToken, body)).Data;
        }

        public System.Threading.Tasks.Task<ApiResponse<ResponseAnagraficaCollaboratori>> OeRequestDataIntegrationRichiestaCollaboratoriJsonPostAsyncWithHttpInfo (string xTSToken, RichiestaCollaboratoriBody body)
        {
            return CallAsync<ResponseAnagraficaCollaboratori>("OeRequestDataIntegrationRichiestaCollaboratoriJsonPost", "/oe/requestDataIntegration/richiestaCollaboratori.json", xTSToken, body);
        }

        public ResponseNotaSpese OeRequestDataIntegrationRichiestaNotaSpeseJsonPost (string xTSToken, RichiestaNotaSpeseBody body)
        {
            return OeRequestDataIntegrationRichiestaNotaSpeseJsonPostWithHttpInfo(xTSToken, body).Data;
        }

        public ApiResponse<ResponseNotaSpese> OeRequestDataIntegrationRichiestaNotaSpeseJsonPostWithHttpInfo (string xTSToken, RichiestaNotaSpeseBody body)
        {
            return Call<ResponseNotaSpese>("OeRequestDataIntegrationRichiestaNotaSpeseJsonPost", "/oe/requestDataIntegration/richiestaNotaSpese.json", xTSToken, body);
        }

        public async System.Threading.Tasks.Task<ResponseNotaSpese> OeRequestDataIntegrationRichiestaNotaSpeseJsonPostAsync (string xTSToken, RichiestaNotaSpeseBody body)
        {
            return (await OeRequestDataIntegrationRichiestaNotaSpeseJsonPostAsyncWithHttpInfo(xTSToken, body)).Data;
        }

        public System.Threading.Tasks.Task<ApiResponse<ResponseNotaSpese>> OeRequestDataIntegrationRichiestaNotaSpeseJsonPostAsyncWithHttpInfo (string xTSToken, RichiestaNotaSpeseBody body)
        {
            return CallAsync<ResponseNotaSpese>("OeRequestDataIntegrationRichiestaNotaSpeseJsonPost", "/oe/requestDataIntegration/richiestaNotaSpese.json", xTSToken, body);
        }

        public ResponseRichiestaProgetti OeRequestDataIntegrationRichiestaProgettiJsonPost (string xTSToken, RichiestaProgettiBody body)
        {
            return OeRequestDataIntegrationRichiestaProgettiJsonPostWithHttpInfo(xTSToken, body).Data;
        }

        public ApiResponse<ResponseRichiestaProgetti> OeRequestDataIntegrationRichiestaProgettiJsonPostWithHttpInfo (string xTSToken, RichiestaProgettiBody body)
        {
            return Call<ResponseRichiestaProgetti>("OeRequestDataIntegrationRichiestaProgettiJsonPost", "/oe/requestDataIntegration/richiestaProgetti.json", xTSToken, body);
        }

        public async System.Threading.Tasks.Task<ResponseRichiestaProgetti> OeRequestDataIntegrationRichiestaProgettiJsonPostAsync (string xTSToken, RichiestaProgettiBody body)
        {
            return (await OeRequestDataIntegrationRichiestaProgettiJsonPostAsyncWithHttpInfo(xTSToken, body)).Data;
        }

        public System.Threading.Tasks.Task<ApiResponse<ResponseRichiestaProgetti>> OeRequestDataIntegrationRichiestaProgettiJsonPostAsyncWithHttpInfo (string xTSToken, RichiestaProgettiBody body)
        {
            return CallAsync<ResponseRichiestaProgetti>("OeRequestDataIntegrationRichiestaProgettiJsonPost", "/oe/requestDataIntegration/richiestaProgetti.json", xTSToken, body);
        }
    }
}
