using System.Collections.Generic;
using RestSharp;
using IO.Swagger.Client;
using IO.Swagger.Model;

namespace IO.Swagger.Api
{
    public interface IDefaultApi : IApiAccessor
    {
        #region Synchronous Operations
        /// <summary>
        /// Login.
        /// </summary>
        /// <remarks>
        /// Effettua login
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="body">PolyedroUser</param>
        /// <returns>AuthToken</returns>
        AuthToken AdminAuthLoginPost (PolyedroUser body);

        /// <summary>
        /// Login.
        /// </summary>
        /// <remarks>
        /// Effettua login
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="body">PolyedroUser</param>
        /// <returns>ApiResponse of AuthToken</returns>
        ApiResponse<AuthToken> AdminAuthLoginPostWithHttpInfo (PolyedroUser body);
        /// <summary>
        /// Get modulo (versione).
        /// </summary>
        /// <remarks>
        /// Restituisce il modulo/versione del web service &#39;OE_WSAnazLavoratori&#39;
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <returns>List&lt;InlineResponse200&gt;</returns>
        List<InlineResponse200> AdminGetVerPost ();

        /// <summary>
        /// Get modulo (versione).
        /// </summary>
        /// <remarks>
        /// Restituisce il modulo/versione del web service &#39;OE_WSAnazLavoratori&#39;
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <returns>ApiResponse of List&lt;InlineResponse200&gt;</returns>
        ApiResponse<List<InlineResponse200>> AdminGetVerPostWithHttpInfo ();
        /// <summary>
        /// NotificaAnticipi.
        /// </summary>
        /// <remarks>
        /// Notifica della correttezza dei dati del singolo anticipo.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaNotificaAnticipi</param>
        /// <returns>ResponseNotificaAnticipi</returns>
        ResponseNotificaAnticipi OeRequestDataIntegrationNotificaAnticipiJsonPost (string xTSToken, RichiestaNotificaAnticipi body);

        /// <summary>
        /// NotificaAnticipi.
        /// </summary>
        /// <remarks>
        /// Notifica della correttezza dei dati del singolo anticipo.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaNotificaAnticipi</param>
        /// <returns>ApiResponse of ResponseNotificaAnticipi</returns>
        ApiResponse<ResponseNotificaAnticipi> OeRequestDataIntegrationNotificaAnticipiJsonPostWithHttpInfo (string xTSToken, RichiestaNotificaAnticipi body);
        /// <summary>
        /// NotificaNotaSpese.
        /// </summary>
        /// <remarks>
        /// Notifica della correttezza  della singola nota spese.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">NotificaSpeseBody</param>
        /// <returns>ResponseNotificaNotaSpese</returns>
        ResponseNotificaNotaSpese OeRequestDataIntegrationNotificaNotaSpeseJsonPost (string xTSToken, NotificaSpeseBody body);

        /// <summary>
        /// NotificaNotaSpese.
        /// </summary>
        /// <remarks>
        /// Notifica della correttezza  della singola nota spese.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">NotificaSpeseBody</param>
        /// <returns>ApiResponse of ResponseNotificaNotaSpese</returns>
        ApiResponse<ResponseNotificaNotaSpese> OeRequestDataIntegrationNotificaNotaSpeseJsonPostWithHttpInfo (string xTSToken, NotificaSpeseBody body);
        /// <summary>
        /// RichiestaAnticipi.
        /// </summary>
        /// <remarks>
        /// Richiede la lista degli anticipi del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaCollaboratoriBody</param>
        /// <returns>ResponseRichiestaAnticipi</returns>
        ResponseRichiestaAnticipi OeRequestDataIntegrationRichiestaAnticipiJsonPost (string xTSToken, RichiestaCollaboratoriBody body);

        /// <summary>
        /// RichiestaAnticipi.
        /// </summary>
        /// <remarks>
        /// Richiede la lista degli anticipi del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaCollaboratoriBody</param>
        /// <returns>ApiResponse of ResponseRichiestaAnticipi</returns>
        ApiResponse<ResponseRichiestaAnticipi> OeRequestDataIntegrationRichiestaAnticipiJsonPostWithHttpInfo (string xTSToken, RichiestaCollaboratoriBody body);
        /// <summary>
        /// RichiestaCausaliSpesa.
        /// </summary>
        /// <remarks>
        /// Richiede la lista delle causali di spesa del committente passato per parametro.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaCausaliSpesaBody</param>
        /// <returns>ResponseCausaliSpesa</returns>
        ResponseCausaliSpesa OeRequestDataIntegrationRichiestaCausaliSpesaJsonPost (string xTSToken, RichiestaCausaliSpesaBody body);

        /// <summary>
        /// RichiestaCausaliSpesa.
        /// </summary>
        /// <remarks>
        /// Richiede la lista delle causali di spesa del committente passato per parametro.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaCausaliSpesaBody</param>
        /// <returns>ApiResponse of ResponseCausaliSpesa</returns>
        ApiResponse<ResponseCausaliSpesa> OeRequestDataIntegrationRichiestaCausaliSpesaJsonPostWithHttpInfo (string xTSToken, RichiestaCausaliSpesaBody body);
        /// <summary>
        /// RichiestaCollaboratori.
        /// </summary>
        /// <remarks>
        /// Richiede i dati anagrafici del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaCollaboratoriBody</param>
        /// <returns>ResponseAnagraficaCollaboratori</returns>
        ResponseAnagraficaCollaboratori OeRequestDataIntegrationRichiestaCollaboratoriJsonPost (string xTSToken, RichiestaCollaboratoriBody body);

        /// <summary>
        /// RichiestaCollaboratori.
        /// </summary>
        /// <remarks>
        /// Richiede i dati anagrafici del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaCollaboratoriBody</param>
        /// <returns>ApiResponse of ResponseAnagraficaCollaboratori</returns>
        ApiResponse<ResponseAnagraficaCollaboratori> OeRequestDataIntegrationRichiestaCollaboratoriJsonPostWithHttpInfo (string xTSToken, RichiestaCollaboratoriBody body);
        /// <summary>
        /// RichiestaNotaSpese.
        /// </summary>
        /// <remarks>
        /// Richiede la lista delle note spese del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaNotaSpeseBody</param>
        /// <returns>ResponseNotaSpese</returns>
        ResponseNotaSpese OeRequestDataIntegrationRichiestaNotaSpeseJsonPost (string xTSToken, RichiestaNotaSpeseBody body);

        /// <summary>
        /// RichiestaNotaSpese.
        /// </summary>
        /// <remarks>
        /// Richiede la lista delle note spese del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaNotaSpeseBody</param>
        /// <returns>ApiResponse of ResponseNotaSpese</returns>
        ApiResponse<ResponseNotaSpese> OeRequestDataIntegrationRichiestaNotaSpeseJsonPostWithHttpInfo (string xTSToken, RichiestaNotaSpeseBody body);
        /// <summary>
        /// RichiestaProgetti.
        /// </summary>
        /// <remarks>
        /// Richiede la lista dei progetti del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaProgettiBody</param>
        /// <returns>ResponseRichiestaProgetti</returns>
        ResponseRichiestaProgetti OeRequestDataIntegrationRichiestaProgettiJsonPost (string xTSToken, RichiestaProgettiBody body);

        /// <summary>
        /// RichiestaProgetti.
        /// </summary>
        /// <remarks>
        /// Richiede la lista dei progetti del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaProgettiBody</param>
        /// <returns>ApiResponse of ResponseRichiestaProgetti</returns>
        ApiResponse<ResponseRichiestaProgetti> OeRequestDataIntegrationRichiestaProgettiJsonPostWithHttpInfo (string xTSToken, RichiestaProgettiBody body);
        #endregion Synchronous Operations
        #region Asynchronous Operations
        /// <summary>
        /// Login.
        /// </summary>
        /// <remarks>
        /// Effettua login
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="body">PolyedroUser</param>
        /// <returns>Task of AuthToken</returns>
        System.Threading.Tasks.Task<AuthToken> AdminAuthLoginPostAsync (PolyedroUser body);

        /// <summary>
        /// Login.
        /// </summary>
        /// <remarks>
        /// Effettua login
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="body">PolyedroUser</param>
        /// <returns>Task of ApiResponse (AuthToken)</returns>
        System.Threading.Tasks.Task<ApiResponse<AuthToken>> AdminAuthLoginPostAsyncWithHttpInfo (PolyedroUser body);
        /// <summary>
        /// Get modulo (versione).
        /// </summary>
        /// <remarks>
        /// Restituisce il modulo/versione del web service &#39;OE_WSAnazLavoratori&#39;
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <returns>Task of List&lt;InlineResponse200&gt;</returns>
        System.Threading.Tasks.Task<List<InlineResponse200>> AdminGetVerPostAsync ();

        /// <summary>
        /// Get modulo (versione).
        /// </summary>
        /// <remarks>
        /// Restituisce il modulo/versione del web service &#39;OE_WSAnazLavoratori&#39;
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <returns>Task of ApiResponse (List&lt;InlineResponse200&gt;)</returns>
        System.Threading.Tasks.Task<ApiResponse<List<InlineResponse200>>> AdminGetVerPostAsyncWithHttpInfo ();
        /// <summary>
        /// NotificaAnticipi.
        /// </summary>
        /// <remarks>
        /// Notifica della correttezza dei dati del singolo anticipo.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">NotificaAnticipiBody</param>
        /// <returns>Task of ResponseNotificaAnticipi</returns>
        System.Threading.Tasks.Task<ResponseNotificaAnticipi> OeRequestDataIntegrationNotificaAnticipiJsonPostAsync (string xTSToken, NotificaAnticipiBody body);

        /// <summary>
        /// NotificaAnticipi.
        /// </summary>
        /// <remarks>
        /// Notifica della correttezza dei dati del singolo anticipo.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">NotificaAnticipiBody</param>
        /// <returns>Task of ApiResponse (ResponseNotificaAnticipi)</returns>
        System.Threading.Tasks.Task<ApiResponse<ResponseNotificaAnticipi>> OeRequestDataIntegrationNotificaAnticipiJsonPostAsyncWithHttpInfo (string xTSToken, NotificaAnticipiBody body);
        /// <summary>
        /// NotificaNotaSpese.
        /// </summary>
        /// <remarks>
        /// Notifica della correttezza  della singola nota spese.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">NotificaSpeseBody</param>
        /// <returns>Task of ResponseNotificaNotaSpese</returns>
        System.Threading.Tasks.Task<ResponseNotificaNotaSpese> OeRequestDataIntegrationNotificaNotaSpeseJsonPostAsync (string xTSToken, NotificaSpeseBody body);

        /// <summary>
        /// NotificaNotaSpese.
        /// </summary>
        /// <remarks>
        /// Notifica della correttezza  della singola nota spese.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">NotificaSpeseBody</param>
        /// <returns>Task of ApiResponse (ResponseNotificaNotaSpese)</returns>
        System.Threading.Tasks.Task<ApiResponse<ResponseNotificaNotaSpese>> OeRequestDataIntegrationNotificaNotaSpeseJsonPostAsyncWithHttpInfo (string xTSToken, NotificaSpeseBody body);
        /// <summary>
        /// RichiestaAnticipi.
        /// </summary>
        /// <remarks>
        /// Richiede la lista degli anticipi del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaCollaboratoriBody</param>
        /// <returns>Task of ResponseRichiestaAnticipi</returns>
        System.Threading.Tasks.Task<ResponseRichiestaAnticipi> OeRequestDataIntegrationRichiestaAnticipiJsonPostAsync (string xTSToken, RichiestaCollaboratoriBody body);

        /// <summary>
        /// RichiestaAnticipi.
        /// </summary>
        /// <remarks>
        /// Richiede la lista degli anticipi del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaCollaboratoriBody</param>
        /// <returns>Task of ApiResponse (ResponseRichiestaAnticipi)</returns>
        System.Threading.Tasks.Task<ApiResponse<ResponseRichiestaAnticipi>> OeRequestDataIntegrationRichiestaAnticipiJsonPostAsyncWithHttpInfo (string xTSToken, RichiestaCollaboratoriBody body);
        /// <summary>
        /// RichiestaCausaliSpesa.
        /// </summary>
        /// <remarks>
        /// Richiede la lista delle causali di spesa del committente passato per parametro.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaCausaliSpesaBody</param>
        /// <returns>Task of ResponseCausaliSpesa</returns>
        System.Threading.Tasks.Task<ResponseCausaliSpesa> OeRequestDataIntegrationRichiestaCausaliSpesaJsonPostAsync (string xTSToken, RichiestaCausaliSpesaBody body);

        /// <summary>
        /// RichiestaCausaliSpesa.
        /// </summary>
        /// <remarks>
        /// Richiede la lista delle causali di spesa del committente passato per parametro.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaCausaliSpesaBody</param>
        /// <returns>Task of ApiResponse (ResponseCausaliSpesa)</returns>
        System.Threading.Tasks.Task<ApiResponse<ResponseCausaliSpesa>> OeRequestDataIntegrationRichiestaCausaliSpesaJsonPostAsyncWithHttpInfo (string xTSToken, RichiestaCausaliSpesaBody body);
        /// <summary>
        /// RichiestaCollaboratori.
        /// </summary>
        /// <remarks>
        /// Richiede i dati anagrafici del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaCollaboratoriBody</param>
        /// <returns>Task of ResponseAnagraficaCollaboratori</returns>
        System.Threading.Tasks.Task<ResponseAnagraficaCollaboratori> OeRequestDataIntegrationRichiestaCollaboratoriJsonPostAsync (string xTSToken, RichiestaCollaboratoriBody body);

        /// <summary>
        /// RichiestaCollaboratori.
        /// </summary>
        /// <remarks>
        /// Richiede i dati anagrafici del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaCollaboratoriBody</param>
        /// <returns>Task of ApiResponse (ResponseAnagraficaCollaboratori)</returns>
        System.Threading.Tasks.Task<ApiResponse<ResponseAnagraficaCollaboratori>> OeRequestDataIntegrationRichiestaCollaboratoriJsonPostAsyncWithHttpInfo (string xTSToken, RichiestaCollaboratoriBody body);
        /// <summary>
        /// RichiestaNotaSpese.
        /// </summary>
        /// <remarks>
        /// Richiede la lista delle note spese del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaNotaSpeseBody</param>
        /// <returns>Task of ResponseNotaSpese</returns>
        System.Threading.Tasks.Task<ResponseNotaSpese> OeRequestDataIntegrationRichiestaNotaSpeseJsonPostAsync (string xTSToken, RichiestaNotaSpeseBody body);

        /// <summary>
        /// RichiestaNotaSpese.
        /// </summary>
        /// <remarks>
        /// Richiede la lista delle note spese del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaNotaSpeseBody</param>
        /// <returns>Task of ApiResponse (ResponseNotaSpese)</returns>
        System.Threading.Tasks.Task<ApiResponse<ResponseNotaSpese>> OeRequestDataIntegrationRichiestaNotaSpeseJsonPostAsyncWithHttpInfo (string xTSToken, RichiestaNotaSpeseBody body);
        /// <summary>
        /// RichiestaProgetti.
        /// </summary>
        /// <remarks>
        /// Richiede la lista dei progetti del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaProgettiBody</param>
        /// <returns>Task of ResponseRichiestaProgetti</returns>
        System.Threading.Tasks.Task<ResponseRichiestaProgetti> OeRequestDataIntegrationRichiestaProgettiJsonPostAsync (string xTSToken, RichiestaProgettiBody body);

        /// <summary>
        /// RichiestaProgetti.
        /// </summary>
        /// <remarks>
        /// Richiede la lista dei progetti del collaboratore autenticato.
        /// </remarks>
        /// <exception cref="IO.Swagger.Client.ApiException">Thrown when fails to make API call</exception>
        /// <param name="xTSToken"></param>
        /// <param name="body">RichiestaProgettiBody</param>
        /// <returns>Task of ApiResponse (ResponseRichiestaProgetti)</returns>
        System.Threading.Tasks.Task<ApiResponse<ResponseRichiestaProgetti>> OeRequestDataIntegrationRichiestaProgettiJsonPostAsyncWithHttpInfo (string xTSToken, RichiestaProgettiBody body);
        #endregion Asynchronous Operations
    }

}
