/*
 * Collects NotaSpeseNotifica items for COM clients, which add them one by one and read them
 * through a non-generic IEnumerable.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Web;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    [ComVisible(true)]    
    [Guid("5c382934-4288-46a6-b596-7fcd1d8c7da9")]
    [ClassInterface(ClassInterfaceType.None)]
    public class NotificaNotaSpeseRequest : INotificaNoteSpeseRequest
    {
        private List<NotaSpeseNotifica> _notifica_note;
        public NotificaNotaSpeseRequest(){
            _notifica_note = new List<NotaSpeseNotifica>();
        }

        /// <summary>
        /// Stores the given list itself, not a copy, so both sides see later changes; passing null
        /// makes AddNotificaNotaSpese fail.
        /// </summary>
        public NotificaNotaSpeseRequest(List<NotaSpeseNotifica> notifica_note)
        {
            _notifica_note = notifica_note;
        }


        public void AddNotificaNotaSpese(NotaSpeseNotifica e)
        {
            _notifica_note.Add(e);
        }

        public IEnumerable NotificaNoteSpese
        {
            get { return _notifica_note; }
        }

    }

}
