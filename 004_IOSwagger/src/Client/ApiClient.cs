using System;
using RestSharp;

namespace IO.Swagger.Client
{
    /// <summary>
    /// Provides a factory method hook for the creation of exceptions.
    /// </summary>
    public delegate Exception ExceptionFactory (string methodName, IRestResponse response);

    /// <summary>
    /// IDefaultApi inherits this contract, so every implementation must also provide a settable
    /// Configuration, a settable ExceptionFactory hook and GetBasePath.
    /// </summary>
    public interface IApiAccessor
    {
        /// <summary>
        /// Gets or sets the configuration object
        /// </summary>
        /// <value>An instance of the Configuration</value>
        Configuration Configuration {get; set;}

        /// <summary>
        /// Gets the base path
        /// </summary>
        /// <value>The base path</value>
        String GetBasePath();

        /// <summary>
        /// Provides a factory method hook for the creation of exceptions.
        /// </summary>
        ExceptionFactory ExceptionFactory { get; set; }
    }
}

namespace IO.Swagger.Client
{
    /// <summary>
    /// Sends the operations of DefaultApi through RestSharp: JSON bodies under the models'
    /// DataMember names, the X-TS-Token header when a token is given.
    /// </summary>
    public class ApiClient
    {
        public ApiClient(string basePath)
        {
            RestClient = new RestClient(basePath);
        }

        public RestClient RestClient { get; set; }

        private RestRequest PrepareRequest(string path, string xTSToken, object body)
        {
            var request = new RestRequest(path, Method.POST);
            request.AddHeader("Accept", "application/json");
            if (xTSToken != null)
                request.AddHeader("X-TS-Token", xTSToken);
            if (body != null)
                request.AddParameter("application/json", Serialize(body), ParameterType.RequestBody);
            return request;
        }

        public IRestResponse CallApi(string path, string xTSToken, object body)
        {
            return RestClient.Execute(PrepareRequest(path, xTSToken, body));
        }

        public System.Threading.Tasks.Task<IRestResponse> CallApiAsync(string path, string xTSToken, object body)
        {
            return RestClient.ExecuteAsync(PrepareRequest(path, xTSToken, body));
        }

        public string Serialize(object obj)
        {
            return Newtonsoft.Json.JsonConvert.SerializeObject(obj);
        }

        public object Deserialize(IRestResponse response, Type type)
        {
            return Newtonsoft.Json.JsonConvert.DeserializeObject(response.Content, type);
        }
    }
}
