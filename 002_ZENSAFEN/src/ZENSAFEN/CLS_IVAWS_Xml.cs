/*
 * Provides the XML plumbing for CLS_IVAWS: serializing objects to XML text, parsing text into
 * documents, saving copies of requests and replies, reading credentials and endpoints from
 * ConfigXML, and selecting nodes by XPath. CallIvaWS chains ConvertObjectToXML,
 * ConvertStringToXMLDocument and saveRequestAndResponse to log each call. SetTokenAuth needs
 * ConfigXML to be set beforehand, since it does nothing when ConfigXML is null or empty.
 */
namespace ZENSAFEN
{
    using Newtonsoft.Json;
    using RestSharp;
    using System;
    using System.IO;
    using System.IO.Compression;
    using System.Security.Cryptography;
    using System.Security.Cryptography.X509Certificates;
    using System.Xml;
    using System.Xml.Serialization;
    using ICSharpCode.SharpZipLib.Zip;
    using ICSharpCode.SharpZipLib.Core;
    public partial class CLS_IVAWS : _ICLS_IVAWS
    {

        internal void Log(string serviceName, string methodName, XmlDocument staticInput, XmlDocument input)
        {

            XmlDocument XD = new XmlDocument();
            XD.AppendChild(XD.CreateElement("Log"));
        }
        /// <summary>
        /// XmlSerializer needs a public type with a parameterless constructor, and a null Obj
        /// throws at GetType. Because ConvertXmlDocumentToString returns an empty string on error,
        /// a caller that parses the result gets an exception from ConvertStringToXMLDocument
        /// instead.
        /// </summary>
        internal string ConvertObjectToXML(object Obj, string param_name)
        {

            XmlDocument XD = new XmlDocument();
            XmlSerializer SE;
            StringWriter SW;
            SE = new XmlSerializer(Obj.GetType());
            using (SW = new StringWriter())
            {
                SE.Serialize(SW, Obj);
                XD.LoadXml(SW.ToString());
            }
            return ConvertXmlDocumentToString(XD, param_name);
        }
        public XmlDocument ConvertStringToXMLDocument(string txt)
        {
            XmlDocument XD = new XmlDocument();
            try
            {
                XD.LoadXml(txt);
            }
            catch (Exception ex)
            {
                // Parse errors, including those from an empty string, surface as a plain Exception
                // that carries the XmlException as its inner exception.
                throw new Exception("Error in ConvertXmlDocumentToString()", ex);
            }
            return XD;
        }

        public void SetTokenAuth()
        {
            if (!string.IsNullOrEmpty(this.ConfigXML))
            {
                // A ConfigXML that is not well-formed throws here rather than leaving XD null.
                XmlDocument XD = ConvertStringToXMLDocument(this.ConfigXML);
                this.Folder = XD;
                if (XD != null)
                {
                    // The first element anywhere that carries id='TokenAuth' is used, and only if
                    // its text is non-empty; otherwise no setting changes.
                    XmlNode TokenAuthNode = XD.SelectSingleNode("//*[@id='TokenAuth']");
                    if (TokenAuthNode != null && !string.IsNullOrEmpty(TokenAuthNode.InnerText))
                    {
                        // A missing attribute yields null and a NullReferenceException after the
                        // earlier properties have already been overwritten, and Flag_auth is left
                        // as it was.
                        this.Username = TokenAuthNode.Attributes["Username"].Value;
                        this.Password = TokenAuthNode.Attributes["Password"].Value;
                        this.Endpoint_login = TokenAuthNode.Attributes["Endpoint_login"].Value;
                        this.Endpoint_regV3 = TokenAuthNode.Attributes["Endpoint_regV3"].Value;
                        this.Endpoint_accesstoken = TokenAuthNode.Attributes["Endpoint_accesstoken"].Value;
                        this.Endpoint_IvaWS = TokenAuthNode.Attributes["Endpoint_IvaWS"].Value;
                        this.Endpoint_CheckContract = TokenAuthNode.Attributes["Endpoint_CheckContract"].Value;
                        this.Endpoint_VerificaAttivazione = TokenAuthNode.Attributes["Endpoint_VerificaAttivazione"].Value;
                        this.Endpoint_AttivazioneServizio = TokenAuthNode.Attributes["Endpoint_AttivazioneServizio"].Value;
                        this.Flag_auth = true;
                    }
                }
            }
        }
        public XmlDocument SearchNode(XmlDocument XD, string path)
        {
            XmlDocument result = new XmlDocument();
            try
            {

                result.LoadXml("<serialize></serialize>");


                XmlNodeList nodes = XD.SelectNodes(path);


                Console.Write("Nodes: ");
                // With no match, nodes[0] is null, so this line throws and the catch returns the
                // bare <serialize/> root; an invalid path ends the same way.
                Console.WriteLine(nodes.Count + "[" + nodes[0].Value + "]");
                foreach (XmlNode node in nodes)
                {
                    Console.Write(node.Value);
                    result.DocumentElement.AppendChild(result.ImportNode(node, true));
                }
            }
            catch
            { }
            return result;
        }
        /// <summary>
        /// Replaces the first element named param_name, in the document that holds an itwo
        /// element, with an empty one after a comment holding the name, wherever it stands.
        /// Returns an empty string on any error.
        /// </summary>
        public string ConvertXmlDocumentToString(XmlDocument XD, string param_name)
        {
            string txt = "";
            try
            {
                StringWriter SW = new StringWriter();
                XmlTextWriter XW = new XmlTextWriter(SW);
                XW.Formatting = System.Xml.Formatting.Indented;
                // CallIvaWS passes an empty param_name, so in that case the document is written
                // out unchanged.
                if (param_name != "")
                {
                    // param_name is spliced into the XPath; a value that is not a valid name
                    // throws, and the method then returns an empty string.
                    XmlNode nodeParam = XD.SelectSingleNode("//" + param_name);
                    if (nodeParam != null)
                    {
                        XmlNode nodeInput = XD.SelectSingleNode("//itwo");
                        var com = XD.CreateComment(" " + param_name + " ");
                        var newNode = XD.CreateElement(param_name);
                        if (nodeInput != null)
                        {
                            // The comment and the new element are placed relative to nodeParam
                            // before it is removed; for example <Blob>x</Blob> becomes <!-- Blob
                            // --><Blob />.
                            nodeParam.ParentNode.InsertBefore(com, nodeParam);
                            nodeParam.ParentNode.InsertAfter(newNode, nodeParam);
                            nodeParam.ParentNode.RemoveChild(nodeParam);
                        }
                    }
                }
                XD.WriteTo(XW);
                txt = SW.ToString();
            }
            catch (Exception ex)
            {
            }
            return txt;
        }

        public void saveRequestAndResponse(XmlDocument XD, string path, string name)
        {
            // A failure to create the directory is only printed, and the Save below then throws if
            // the directory is still missing.
            if (!Directory.Exists(path))
            {
                try
                {
                    Directory.CreateDirectory(path);
                }
                catch (Exception ex)
                {
                    Console.WriteLine("The process failed: {0}", ex.ToString());
                }
            }
            // path and name are joined with no separator; Save writes in the encoding named in the
            // XML declaration, which is utf-16 for XmlSerializer output written through a
            // StringWriter.
            XD.Save(path + name);
        }
    }
}
