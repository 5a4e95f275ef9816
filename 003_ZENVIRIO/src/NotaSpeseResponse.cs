/*
 * Hands an outcome flag, a message and a list of NotaSpese items to COM clients, which reach it
 * only through INotaSpeseResponse because of ClassInterfaceType.None. The constructor sets the
 * values, and the internal setters change them.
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
    [Guid("11f3b9a1-bcca-4168-bdbe-fdddf2832827"), ClassInterface(ClassInterfaceType.None), ComVisible(true)]
    public class NotaSpeseResponse : INotaSpeseResponse
    {
        #region Private atribute

        bool _succes;
        string _message;
        /// <summary>
        /// Keeps the caller's list reference as given, so later changes to that list appear through
        /// NoteSpese.
        /// </summary>
        List<NotaSpese> _notespese;

        #endregion

        #region Constructor

        public NotaSpeseResponse(bool success,
                                string message,
                                List<NotaSpese> notespese)
        {
            this._succes = success;
            this._message = message;
            this._notespese = notespese;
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

        public System.Collections.IEnumerable NoteSpese
        {
            get { return _notespese; }
            // Rebuilds the list from any enumerable, keeping null as null. A non-NotaSpese element
            // makes Cast throw during ToList before the field is replaced.
            internal set { _notespese = value == null ? null : value.Cast<NotaSpese>().ToList(); }
        }

        #endregion
    }
}
