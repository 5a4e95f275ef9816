/*
 * Wraps the generated Swagger DefaultApi for COM callers. Initialize builds the API client and
 * logs in, and the two fields it sets are shared by every later call, so it must run first; a
 * later call to Initialize replaces them. Each query builds a request body and posts it with the
 * token. On a response Code of 200 it copies each returned model onto a local COM-visible type
 * through CopyFromSwaggerObject. Any other code, or any exception, becomes a response with Success
 * false and null data, so failures reach callers as messages, not exceptions.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;

namespace ZENVIRIO
{
    /// <summary>
    /// ClassInterfaceType.None generates no class interface, so COM clients reach the members only
    /// through INotaSpeseClient and its fixed DispIds.
    /// </summary>
    [ComVisible(true)]
    [Guid("69010347-0e20-4220-9264-426e9da7a288")]
    [ClassInterface(ClassInterfaceType.None)]
    public class NotaSpeseClient : INotaSpeseClient
    {
        /// <summary>
        /// Set by Initialize and null until then, so any call made before Initialize throws inside
        /// its try and returns Success false.
        /// </summary>
        IO.Swagger.Api.DefaultApi _client;
        /// <summary>
        /// Token from the login reply, sent as the first argument of every data request.
        /// </summary>
        string _token;

        /// <summary>
        /// Sets the process-wide TLS protocols, creates the client for endpoint, posts the
        /// credentials and company to the login call, and keeps the returned token. On any
        /// exception it returns Success false with the exception message appended to a fixed
        /// prefix.
        /// </summary>
        public IInitializationResponse Initialize(string endpoint, string polyedrousername, string polyedrouserpwd, int polyedrocompany)
        {            
            try
            {
                // ServicePointManager.SecurityProtocol is static, so this choice of TLS 1.0, 1.1
                // and 1.2 applies to every connection the process opens through that stack, not
                // just this client.
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls | System.Net.SecurityProtocolType.Tls11 | System.Net.SecurityProtocolType.Tls12;

                // _client is replaced before the login runs, so if the login then throws, the
                // object holds the new client alongside whatever token it had before.
                _client = new IO.Swagger.Api.DefaultApi(endpoint);

                IO.Swagger.Model.PolyedroUser  request = new IO.Swagger.Model.PolyedroUser();

                request.Username = polyedrousername;
                request.Password = polyedrouserpwd;
                request.Company = polyedrocompany;

                // A failing login call throws here and lands in the catch, so _token changes only
                // when the login succeeds.
                IO.Swagger.Model.AuthToken response = _client.AdminAuthLoginPost(request);
                _token = response.Token;

                return new InitializationResponse(true, "Client initialized and authenticated.");
            }
            catch (Exception ex) {
                return new InitializationResponse(false, "Initialization failed: "+ex.Message);
            }                     
        }

        /// <summary>
        /// Ignores its argument and always reports failure; callers must use Initialize.
        /// </summary>
        public IInitializationResponse InitializeFromDBConfig(string OLEConnectionString)
        {
            return new InitializationResponse(false, "Do not use this method, use Initialize method!");
        }


        /// <summary>
        /// Requests the expense causes for idcompany. On Code 200 each entry in
        /// CausaliSpesaRisposta becomes a CausaleSpesa copied by property name. On any other code
        /// the service's Description comes back with a null list.
        /// </summary>
        public ICausaliSpesaResponse RichiestaCausaliSpese(int idcompany)
        {
            try
            {
                IO.Swagger.Model.RichiestaCausaliSpesaBody parm = new IO.Swagger.Model.RichiestaCausaliSpesaBody(idcompany);                
                IO.Swagger.Model.ResponseCausaliSpesa response = _client.OeRequestDataIntegrationRichiestaCausaliSpesaJsonPost(_token, parm);

                // If Info, Success or CausaliSpesaRisposta is null on a 200 reply, the access or
                // the foreach throws a NullReferenceException, which the catch turns into Success
                // false.
                if (response.Code == 200)
                {
                    List<IO.Swagger.Model.CausaleSpesa> causali = response.Info.Success.CausaliSpesaRisposta;
                    List<CausaleSpesa> ret = new List<CausaleSpesa>();

                    foreach (IO.Swagger.Model.CausaleSpesa c in causali)
                    {
                        CausaleSpesa r = new CausaleSpesa();
                        // The copy walks the model's properties, so the model type decides what is
                        // copied. A model property with no same-named property on CausaleSpesa
                        // makes the copy throw and ends the whole request in the catch.
                        CopyFromSwaggerObject(c, r);
                        ret.Add(r);
                    }

                    // The service's Description is passed through as Message on both branches.
                    return new CausaliSpesaResponse(true, response.Description, ret);
                }
                else
                {
                    return new CausaliSpesaResponse(false, response.Description, null);
                }
            }
            catch (Exception ex)
            { return new CausaliSpesaResponse(false, ex.Message, null); }
        }

        /// <summary>
        /// Both public collaborator queries share one implementation; this one passes null as the
        /// collaborator id.
        /// </summary>
        public ICollaboratoriResponse RichiestaCollaboratori(int idcompany)
        {
            return RichiestaCollaboratoreInternal(idcompany, null);
        }

        /// <summary>
        /// Same request as RichiestaCollaboratori with idcollaboratore passed through; the result
        /// is still a list.
        /// </summary>
        public ICollaboratoriResponse RichiestaCollaboratore(int idcompany, int idcollaboratore)
        {
            return RichiestaCollaboratoreInternal(idcompany, idcollaboratore);
        }

        /// <summary>
        /// Posts a RichiestaCollaboratoriBody built from idcompany and the optional id, then turns
        /// each returned model Collaboratore into a local Collaboratore by name-matched copy. The
        /// response has the same shape whether one collaborator or all were asked for.
        /// </summary>
        private ICollaboratoriResponse RichiestaCollaboratoreInternal(int idcompany, int? idcollaboratore)
        {
            try
            {
                IO.Swagger.Model.RichiestaCollaboratoriBody parm = new IO.Swagger.Model.RichiestaCollaboratoriBody(idcompany, idcollaboratore);
                IO.Swagger.Model.ResponseAnagraficaCollaboratori response = _client.OeRequestDataIntegrationRichiestaCollaboratoriJsonPost(_token, parm);

                if (response.Code == 200)
                {
                    List<Collaboratore> ret = new List<Collaboratore>();
                    // A null CollaboratoriRisposta on a 200 reply makes the foreach throw and the
                    // call return Success false.
                    List<IO.Swagger.Model.Collaboratore> dati = response.Info.Success.CollaboratoriRisposta;

                    foreach(IO.Swagger.Model.Collaboratore c in dati)
                    {
                        Collaboratore r = new Collaboratore();
                        CopyFromSwaggerObject(c, r);
                        ret.Add(r);
                    }                    

                    return new CollaboratoriResponse(true, response.Description, ret);
                }
                else
                {
                    return new CollaboratoriResponse(false, response.Description, null);
                }
            }
            catch (Exception ex)
            { return new CollaboratoriResponse(false, ex.Message, null); }
        }

        public IAnticipiResponse RichiestaAnticipi(int idcompany)
        {
            return RichiestaAnticipiInternal(idcompany, null);
        }

        public IAnticipiResponse RichiestaAnticipiCollaboratore(int idcompany, int idcollaboratore)
        {
            return RichiestaAnticipiInternal(idcompany, idcollaboratore);
        }

        private IAnticipiResponse RichiestaAnticipiInternal(int idcompany, int? idcollaboratore)
        {
            try
            {
                // The advance request reuses RichiestaCollaboratoriBody, so this endpoint receives
                // the same company and optional collaborator id fields as the collaborator query.
                IO.Swagger.Model.RichiestaCollaboratoriBody parm = new IO.Swagger.Model.RichiestaCollaboratoriBody(idcompany, idcollaboratore);
                IO.Swagger.Model.ResponseRichiestaAnticipi response = _client.OeRequestDataIntegrationRichiestaAnticipiJsonPost(_token, parm);

                if (response.Code == 200)
                {
                    List<Anticipo> ret = new List<Anticipo>();
                    List<IO.Swagger.Model.Anticipo> dati = response.Info.Success.AnticipiRisposta;

                    foreach (IO.Swagger.Model.Anticipo c in dati)
                    {
                        Anticipo r = new Anticipo();
                        CopyFromSwaggerObject(c, r);
                        ret.Add(r);
                    }

                    return new AnticipiResponse(true, response.Description, ret);
                }
                else
                {
                    return new AnticipiResponse(false, response.Description, null);
                }
            }
            catch (Exception ex)
            { return new AnticipiResponse(false, ex.Message, null); }
        }

        /// <summary>
        /// Converts each AnticipoNotifica in req into a model entry with its IdAnticipo and Esito,
        /// then posts the batch. On Code 200 it splits the reply into accepted ids and error
        /// objects.
        /// </summary>
        public INotificaAnticipiResponse NotificaAnticipi(int idcompany, NotificaAnticipiRequest req)
        {
            try
            {
                List<IO.Swagger.Model.RichiestaNotificaAnticipiNotificaAnticipi> notifiche = new List<IO.Swagger.Model.RichiestaNotificaAnticipiNotificaAnticipi>();

                // A null req or NotificaAnticipi throws here, before anything is sent, and the
                // call returns Success false.
                foreach(AnticipoNotifica n in req.NotificaAnticipi)
                {
                    // Only IdAnticipo and Esito are sent. Entries (10, 1) and (11, 2), for
                    // example, become two model items in the same order.
                    notifiche.Add(new IO.Swagger.Model.RichiestaNotificaAnticipiNotificaAnticipi(IdAnticipo: n.IdAnticipo, Esito: n.Esito));
                }

                IO.Swagger.Model.RichiestaNotificaAnticipi request = new IO.Swagger.Model.RichiestaNotificaAnticipi(idcompany, notifiche);
                IO.Swagger.Model.ResponseNotificaAnticipi response = _client.OeRequestDataIntegrationNotificaAnticipiJsonPost(_token, request);

                if (response.Code == 200)
                {
                    // Accepted ids are stored as int?, in the order the service lists them.
                    List<int?> good_anticipi = new List<int?>();
                    // On a 200 reply Info.Success and Info.Error must both be non-null. If either
                    // is null the foreach throws and the call returns Success false, discarding
                    // the other list as well.
                    foreach (IO.Swagger.Model.ResponseNotificaAnticipiInfoSuccess success in response.Info.Success)
                    {
                        good_anticipi.Add(success.IdAnticipo);
                    }

                    List<NotificaAnticipoError> bad_anticipi = new List<NotificaAnticipoError>();
                    foreach (IO.Swagger.Model.ResponseNotificaAnticipiInfoErrors error in response.Info.Error)
                    {
                        NotificaAnticipoError bad = new NotificaAnticipoError();
                        // The error model's properties are copied by name onto
                        // NotificaAnticipoError, which must therefore expose every one of them.
                        CopyFromSwaggerObject(error, bad);
                        bad_anticipi.Add(bad);
                    }

                    // Success true reports that the batch call returned 200; individual items can
                    // still appear in Errors.
                    return new NotificaAnticipiResponse(true, response.Description, good_anticipi, bad_anticipi);
                }
                else
                {
                    return new NotificaAnticipiResponse(false, response.Description, null, null);
                }
            }
            catch (Exception ex)
            { return new NotificaAnticipiResponse(false, ex.Message, null, null); }

        }

        /// <summary>
        /// Same pattern for projects: posts a RichiestaProgettiBody, copies each Progetto in
        /// ProgettiRisposta onto a local Progetto, and returns a null list on a non-200 code.
        /// </summary>
        public IProgettiResponse RichiestaProgetti(int idcompany)
        {
            try
            {
                IO.Swagger.Model.RichiestaProgettiBody parm = new IO.Swagger.Model.RichiestaProgettiBody(idcompany);

                IO.Swagger.Model.ResponseRichiestaProgetti response = _client.OeRequestDataIntegrationRichiestaProgettiJsonPost(_token, parm);

                if (response.Code == 200)
                {
                    List<Progetto> ret = new List<Progetto>();
                    List<IO.Swagger.Model.Progetto> dati = response.Info.Success.ProgettiRisposta;

                    foreach (IO.Swagger.Model.Progetto c in dati)
                    {
                        Progetto r = new Progetto();
                        CopyFromSwaggerObject(c, r);
                        ret.Add(r);
                    }

                    return new ProgettiResponse(true, response.Description, ret);
                }
                else
                {
                    return new ProgettiResponse(false, response.Description, null);
                }
            }
            catch (Exception ex)
            { return new ProgettiResponse(false, ex.Message, null); }
        }


        public INotaSpeseResponse RichiestaNotaSpese(int idcompany, string da_data, string a_data)
        {
            // Passes null as the collaborator id.
            return RichiestaNotaSpeseInternal(idcompany, null, da_data, a_data);
            
        }

        public INotaSpeseResponse RichiestaNotaSpeseCollaboratore(int idcompany, int idcollaboratore, string da_data, string a_data)
        {
            return RichiestaNotaSpeseInternal(idcompany, idcollaboratore, da_data, a_data);
        }

        /// <summary>
        /// Public, but not part of INotaSpeseClient; with ClassInterfaceType.None, COM callers
        /// reach only the interface members.
        /// </summary>
        public INotaSpeseResponse RichiestaNotaSpeseInternal(int idcompany, int? id_collaboratore, string da_data, string a_data)
        {
            try
            {
                // DateTime.Parse uses the current thread culture, so a day-month string can be
                // read differently on machines with different settings. A string that does not
                // parse throws and returns Success false.
                DateTime dadata = DateTime.Parse(da_data);
                DateTime adata = DateTime.Parse(a_data);

                // The parsed range goes into the body as DateTime values; the client does not
                // compare da_data with a_data.
                IO.Swagger.Model.RichiestaNotaSpeseBody parm = new IO.Swagger.Model.RichiestaNotaSpeseBody(idcompany, id_collaboratore, dadata, adata);

                IO.Swagger.Model.ResponseNotaSpese response = _client.OeRequestDataIntegrationRichiestaNotaSpeseJsonPost(_token, parm);

                if (response.Code == 200)
                {
                    List<NotaSpese> ret = new List<NotaSpese>();
                    List<IO.Swagger.Model.NotaSpese> dati = response.Info.Success.NotaSpeseRisposta;

                    foreach (IO.Swagger.Model.NotaSpese c in dati)
                    {
                        NotaSpese r = new NotaSpese();
                        CopyFromSwaggerObject(c, r);
                        ret.Add(r);
                    }

                    return new NotaSpeseResponse(true, response.Description, ret);
                }
                else
                {
                    return new NotaSpeseResponse(false, response.Description, null);
                }


            }
            catch (Exception ex)
            { return new NotaSpeseResponse(false, ex.Message, null); }
        }

        /// <summary>
        /// Mirrors NotificaAnticipi for expenses. Each NotaSpeseNotifica becomes a model entry of
        /// IdSpesa and Esito, and a 200 reply is split into accepted IdSpesa values and
        /// NotificaNotaSpeseError objects.
        /// </summary>
        public INotificaNotaSpeseResponse NotificaNotaSpese(int idcompany, NotificaNotaSpeseRequest req)
        {
            try
            {
                List<IO.Swagger.Model.OerequestDataIntegrationnotificaNotaSpeseJsonNotificaNotaSpese> notifiche = new List<IO.Swagger.Model.OerequestDataIntegrationnotificaNotaSpeseJsonNotificaNotaSpese>();

                foreach(NotaSpeseNotifica n in req.NotificaNoteSpese)
                {
                    // This model entry is built positionally, IdSpesa first and Esito second,
                    // whereas the advance entries use named arguments.
                    notifiche.Add(new IO.Swagger.Model.OerequestDataIntegrationnotificaNotaSpeseJsonNotificaNotaSpese(n.IdSpesa, n.Esito));
                }

                IO.Swagger.Model.NotificaSpeseBody request = new IO.Swagger.Model.NotificaSpeseBody(idcompany, notifiche);

                IO.Swagger.Model.ResponseNotificaNotaSpese response = _client.OeRequestDataIntegrationNotificaNotaSpeseJsonPost(_token, request);

                if (response.Code == 200)
                {
                    List<int?> good_spese = new List<int?>();
                    // As for advances, a null Info.Success or Info.Error on a 200 reply throws and
                    // turns the whole call into Success false.
                    foreach (IO.Swagger.Model.ResponseNotificaNotaSpeseInfoSuccess success in response.Info.Success)
                    {
                        good_spese.Add(success.IdSpesa);
                    }

                    List<NotificaNotaSpeseError> bad_spese = new List<NotificaNotaSpeseError>();
                    foreach (IO.Swagger.Model.ResponseNotificaNotaSpeseInfoErrors error in response.Info.Error)
                    {
                        NotificaNotaSpeseError bad = new NotificaNotaSpeseError();
                        CopyFromSwaggerObject(error, bad);
                        bad_spese.Add(bad);
                    }

                    return new NotificaNotaSpeseResponse(true, response.Description, good_spese, bad_spese);
                }
                else
                {
                    return new NotificaNotaSpeseResponse(false, response.Description, null, null);
                }
            }
            catch(Exception ex)
            { return new NotificaNotaSpeseResponse(false, ex.Message, null, null); }
        }


        /// <summary>
        /// Asks the service for the id matching cod_company, using the stored token. A result above
        /// zero counts as found. A result of 0 or below returns Success false with IdCompany 0, and
        /// so does any exception, whose message is appended.
        /// </summary>
        public IGetIdCompanyResponse GetCompanyIdFromCompanyCod(int cod_company)
        {
            try
            {

                int idcompany = _client.AdminGetDataUsers(_token, cod_company);

                // For example, a returned 57 gives Success true and IdCompany 57, while -1 gives
                // Success false and IdCompany 0.
                if (idcompany > 0)
                    return new GetIdCompanyResponse(true, "Company retrieved from Polyedro", idcompany);
                else
                    return new GetIdCompanyResponse(false, "Can't get id_company from cod_company", 0);
            }
            catch (Exception ex)
            { return new GetIdCompanyResponse(false, "Can't get id_company from cod_company: "+ex.Message, 0); }
        }

        /// <summary>
        /// Copies by property name, matched on the destination type. Every public property of source
        /// must exist on target with a compatible type, or GetProperty returns null or SetValue throws.
        /// A null source value (a nullable int from the model, say) into a non-nullable int target
        /// also throws.
        /// </summary>
        private void CopyFromSwaggerObject(object source, object target)
        {
            // Properties are read from the source's runtime type, so the source decides which ones
            // are copied; target properties without a source counterpart keep their current
            // values.
            foreach (System.Reflection.PropertyInfo sourceProperty in source.GetType().GetProperties())
            {
                // GetProperty matches the name exactly and case-sensitively, and throws
                // AmbiguousMatchException if the target type has more than one public property
                // with that name.
                System.Reflection.PropertyInfo targetProperty = target.GetType().GetProperty(sourceProperty.Name);
                // Values are assigned as returned, with no conversion; a boxed value that the
                // target property's type cannot accept makes SetValue throw ArgumentException.
                targetProperty.SetValue(target, sourceProperty.GetValue(source, null), null);
            }
        }
    }
}
