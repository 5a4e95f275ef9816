using System;
using RestSharp;

namespace IO.Swagger.Client
{
    /// <summary>
    /// The base path and the ApiClient that DefaultApi sends through.
    /// </summary>
    public class Configuration
    {
        public Configuration(string basePath)
        {
            BasePath = basePath;
            ApiClient = new ApiClient(basePath);
        }

        public string BasePath { get; set; }

        public ApiClient ApiClient { get; set; }

        /// <summary>
        /// A reply that is not 2xx becomes an ApiException with its status and content.
        /// </summary>
        public static readonly ExceptionFactory DefaultExceptionFactory = (methodName, response) =>
        {
            int status = (int)response.StatusCode;
            if (status >= 200 && status < 300)
                return null;
            return new ApiException(status, "Error calling " + methodName + ": " + (status == 0 ? response.ErrorMessage : response.Content), response.Content);
        };
    }

    /// <summary>
    /// Status code, headers and deserialized data of one reply.
    /// </summary>
    public class ApiResponse<T>
    {
        public ApiResponse(int statusCode, System.Collections.Generic.IDictionary<string, string> headers, T data)
        {
            StatusCode = statusCode;
            Headers = headers;
            Data = data;
        }

        public int StatusCode { get; private set; }

        public System.Collections.Generic.IDictionary<string, string> Headers { get; private set; }

        public T Data { get; private set; }
    }

    /// <summary>
    /// An error reply: its status code, message and content.
    /// </summary>
    public class ApiException : Exception
    {
        public ApiException(int errorCode, string message, object errorContent = null) : base(message)
        {
            ErrorCode = errorCode;
            ErrorContent = errorContent;
        }

        public int ErrorCode { get; set; }

        public object ErrorContent { get; private set; }
    }
}
