/*
 * Carries an outcome flag, a message and a list of Progetto items to COM clients. Those clients
 * reach it only through IProgettiResponse, because ClassInterfaceType.None suppresses the class
 * interface. Code in this assembly can rewrite each value through the internal setters.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

#endregion

namespace ZENVIRIO
{
    [Guid("0e877858-3419-4fd1-99e7-a2bbd20c5d9a"), ClassInterface(ClassInterfaceType.None), ComVisible(true)]
    public class ProgettiResponse : IProgettiResponse
    {
        #region Private atribute

        bool _succes;
        string _message;
        /// <summary>
        /// Stores the caller's list reference, not a copy, so later edits to that list show through
        /// Progetti.
        /// </summary>
        List<Progetto> _progetti;

        #endregion

        #region Constructor

        public ProgettiResponse(bool success,
                                string message,
                                List<Progetto> progetti)
        {
            this._succes = success;
            this._message = message;
            this._progetti = progetti;
        }
        #endregion

        #region Public Properties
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

        public System.Collections.IEnumerable Progetti
        {
            get { return _progetti; }
            // Builds a new list from any enumerable and leaves null as null. An element that is
            // not a Progetto makes Cast throw during ToList, so the old list is kept.
            internal set { _progetti = value == null ? null : value.Cast<Progetto>().ToList(); }
        }

        #endregion

    }
}
