/*
 * Holds an outcome flag, a message, a list of nullable ints and a list of NotificaAnticipoError
 * items for COM clients, which reach it only through INotificaAnticipiResponse. Success and
 * Message can be written only inside this assembly, while Results and Errors have public setters
 * that rebuild their lists.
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
    [Guid("c32a5b10-720a-431b-b33a-3e425d0336a8"), ClassInterface(ClassInterfaceType.None), ComVisible(true)]
    public class NotificaAnticipiResponse : INotificaAnticipiResponse
    {
        #region Private atribute

        bool _succes;
        string _message;
        /// <summary>
        /// Entries are int?, so any position in the list can hold null.
        /// </summary>
        List<int?> _results;
        List<NotificaAnticipoError> _errors;

        #endregion

        #region Constructor

        public NotificaAnticipiResponse(bool success,
                                         string message,
                                         List<int?> results,
                                         List<NotificaAnticipoError> errors)
        {
            this._succes = success;
            this._message = message;
            this._results = results;
            this._errors = errors;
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

        public System.Collections.IEnumerable Results
        {
            get { return _results; }
            // Cast<int?> unboxes each element, so setting this to new object[] { 3, null } gives
            // the list [3, null]. A boxed value of another type, such as a long, throws
            // InvalidCastException.
            set { _results = value == null ? null : value.Cast<int?>().ToList(); }
        }

        public System.Collections.IEnumerable Errors
        {
            get { return _errors; }
            // A null value stays null; any other value is copied into a new list of
            // NotificaAnticipoError.
            set { _errors = value == null ? null : value.Cast<NotificaAnticipoError>().ToList(); }
        }

        #endregion
    }
}
