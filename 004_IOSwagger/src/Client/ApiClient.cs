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
