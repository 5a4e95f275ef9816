/*
 * Reports only an outcome flag and a message to COM clients through IInitializationResponse.
 * ClassInterfaceType.None means no class interface is generated, and the fixed Guid keeps the COM
 * class id the same across builds.
 */
#region Using Directives

using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

#endregion

namespace ZENVIRIO
{
    [Guid("e0817a61-16fc-4607-9a08-99ea0f7004a0"), ClassInterface(ClassInterfaceType.None), ComVisible(true)]
    public class InitializationResponse : IInitializationResponse
    {
        #region Private atribute

        bool _succes;
        string _message;

        #endregion

        #region Constructor

        public InitializationResponse(bool success,
                                      string message)
        {
            this._succes = success;
            this._message = message;
        }
        #endregion

        #region Public Properties
        /// <summary>
        /// The internal setter means only code in this assembly can change the flag after
        /// construction.
        /// </summary>
        public bool Success
        {
            get { return _succes; }
            internal set { _succes = value; }
        }

        public string Message
        {
            get { return _message; }
            internal set { _message = value; }
        }
        
        #endregion
    }
}
