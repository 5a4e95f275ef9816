/*
 * Turns a failed REST response into an Exception, taking its text from the service's JSON error
 * body when that body parses. FromJson reads the body through the shared serializer factory, and
 * GetCompleteErrorMessage flattens the result into lines. GetException chooses the source in
 * order: a non-empty body first, then the response's transport exception, then its error message.
 */
using TORVAVAN.Serialization;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Text;

namespace TORVAVAN
{
    class Error
    {
        public class SubError
        {
            public string field = null;
            public string rejectedValue = null;
            public string message = null;
        }

        public string code = null;
        public string message = null;
        public string timestamp = null;
        public List<SubError> subErrors = null;

        internal static Error FromJson(string json)
        {
            var serializer = SerializerFactory<Error>.Create(SerializerType.Json);
            return serializer.Deserialize(json);
        }

        /// <summary>
        /// The first line is "code - message", followed by one "field - rejectedValue - message"
        /// line per sub-error. For example, code 400, message Bad and one sub-error (x, 5, too big)
        /// give "400 - Bad" then "x - 5 - too big". A null part concatenates as empty text.
        /// </summary>
        public string GetCompleteErrorMessage()
        {
            var builder = new StringBuilder();
            builder.AppendLine(code + " - " + message);

            if (subErrors != null)
                foreach (var subError in subErrors)
                    builder.AppendLine(subError.field + " - " + subError.rejectedValue + " - " + subError.message);
            return builder.ToString();
        }

        internal static Exception GetException(IRestResponse response)
        {
            System.Exception exception = null;
            if (!string.IsNullOrEmpty(response.Content))
            { 
                Error err = null;
                try { err = Error.FromJson(response.Content); } catch (System.Exception) { }
                // A body that is not the JSON error reply, such as a gateway's text or HTML page,
                // is passed on as it is.
                exception = new System.Exception(err != null ? err.GetCompleteErrorMessage() : response.Content);
            }
            else if (response.ErrorException!=null)
            {
                exception = response.ErrorException;

            }
            else if (response.ErrorMessage != null)
            {
                exception = new System.Exception(response.ErrorMessage);
            }


            // Null when the body is empty and the response carries neither an exception nor an
            // error message, so callers must handle a null result.
            return exception;
        }
    }
}
