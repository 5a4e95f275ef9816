using System;
using System.IO;
using System.Xml;
using ZENSAFEN;
using Xunit;

public class ClsIvawsTests : IClassFixture<StandIn>
{
    private readonly StandIn web;

    public ClsIvawsTests(StandIn web) { this.web = web; }

    private string Config(string secret, string text = "1")
    {
        string baseUrl = web.Url;
        return "<config><param id=\"TokenAuth\" Username=\"studio.bianchi\" Password=\"" + secret + "\" Endpoint_login=\"" + baseUrl + "/ivaws/oauth/token\"" +
            " Endpoint_regV3=\"" + baseUrl + "\" Endpoint_accesstoken=\"" + baseUrl + "/ivaws/oauth/token\" Endpoint_IvaWS=\"" + baseUrl + "/ivaws\"" +
            " Endpoint_CheckContract=\"" + baseUrl + "/ivaws/checkcontract\" Endpoint_VerificaAttivazione=\"" + baseUrl + "\" Endpoint_AttivazioneServizio=\"" + baseUrl + "\">" + text + "</param></config>";
    }

    private CLS_IVAWS Client(string secret, out LoginResponseDTO login, out string error)
    {
        var ws = new CLS_IVAWS { ConfigXML = Config(secret) };
        ws.SetTokenAuth();
        var req = new LoginRequestDTO();
        login = new LoginResponseDTO();
        error = "";
        ws.Login(ref req, ref login, ref error);
        return ws;
    }

    [Fact]
    public void SetTokenAuthReadsTheNode()
    {
        var ws = new CLS_IVAWS { ConfigXML = Config("s") };
        ws.SetTokenAuth();
        Assert.True(ws.Flag_auth);
        Assert.Equal(web.Url + "/ivaws", ws.Endpoint_IvaWS);
        Assert.Equal("studio.bianchi", ws.Username);

        var empty = new CLS_IVAWS { ConfigXML = Config("s", ""), Endpoint_IvaWS = "prima" };
        empty.SetTokenAuth();
        Assert.False(empty.Flag_auth);
        Assert.Equal("prima", empty.Endpoint_IvaWS);
    }

    [Fact]
    public void LoginWithGoodAndBadSecret()
    {
        LoginResponseDTO login;
        string error;
        Client("IvaSecret.1", out login, out error);
        Assert.Null(error);
        _LoginResponseDTO reply = login;
        Assert.Equal("Bearer", reply.token_type);
        Assert.False(string.IsNullOrEmpty(reply.access_token));

        Client("sbagliata", out login, out error);
        Assert.Equal("Error", error);
        Assert.Null(login.access_token);
    }

    [Fact]
    public void CheckContractRefusedLeavesResponse()
    {
        LoginResponseDTO login;
        string error;
        var ws = Client("IvaSecret.1", out login, out error);
        var req = new CheckContractRequestDTO { key = "K-1" };
        var resp = new CheckContractResponseDTO { status = "iniziale" };
        var passed = resp;
        ws.CheckContract(ref req, ref resp);
        Assert.Same(passed, resp);
        Assert.Equal("iniziale", resp.status);
    }

    [Fact]
    public void DeclarationSession()
    {
        LoginResponseDTO login;
        string error;
        var ws = Client("IvaSecret.1", out login, out error);
        string dir = Path.Combine(Path.GetTempPath(), "ivaws-" + Guid.NewGuid().ToString("N")) + Path.DirectorySeparatorChar;
        ws.WriteRequest = true;
        ws.PathRequest = dir;

        var init = new WebInitRequestDTO { IDDich = "1001", DichType = "IVA", DichInfo = "quadro VE", IDSystem = "web", TokenAuth = login.access_token };
        var initResp = new WebInitResponseDTO();
        ws.WebInit(ref init, ref initResp);
        Assert.Equal(0, initResp.ServiceState);
        Assert.Equal(ws.getHashSha256("1001"), initResp.SHA);
        Assert.Single(Directory.GetFiles(dir, "WebInit_*_Request.xml"));
        Assert.Contains("<IDDich>1001</IDDich>", File.ReadAllText(Directory.GetFiles(dir)[0]));

        var status = new WebGetStatusRequestDTO { IDDich = "1001", SHA = initResp.SHA, TokenAuth = login.access_token };
        var statusResp = new WebGetStatusResponseDTO();
        ws.WebGetStatus(ref status, ref statusResp);
        Assert.Equal("OPEN", statusResp.State);

        var close = new WebCloseRequestDTO { IDDich = "1001", SHA = initResp.SHA, TokenAuth = login.access_token };
        var closeResp = new WebCloseResponseDTO();
        ws.WebClose(ref close, ref closeResp);
        Assert.Equal("0", closeResp.ServiceState);
        Assert.Contains("quadro VE", closeResp.DataOut);

        var other = new WebInitRequestDTO { IDDich = "1002", DichType = "IVA", TokenAuth = login.access_token };
        ws.WebInit(ref other, ref initResp);
        var kill = new WebKillRequestDTO { IDDich = "1002", SHA = initResp.SHA, TokenAuth = login.access_token };
        var killResp = new WebKillResponseDTO();
        ws.WebKill(ref kill, ref killResp);
        Assert.Equal(0, killResp.ServiceState);

        ws.WebKill(ref kill, ref killResp);
        Assert.NotEqual(0, killResp.ServiceState);
        Assert.Contains("1002", killResp.ServiceError);
        Directory.Delete(dir, true);
    }

    [Fact]
    public void DeCompressInflatesBase64ZlibAndGivesBackPlainText()
    {
        var packed = new MemoryStream();
        using (var zlib = new ICSharpCode.SharpZipLib.Zip.Compression.Streams.DeflaterOutputStream(packed))
        {
            byte[] text = System.Text.Encoding.UTF8.GetBytes("<dichiarazione>quadro VE è pronto</dichiarazione>");
            zlib.Write(text, 0, text.Length);
        }
        Assert.Equal("<dichiarazione>quadro VE è pronto</dichiarazione>", new CLS_IVAWS().DeCompress(Convert.ToBase64String(packed.ToArray())));
        Assert.Equal("testo semplice", new CLS_IVAWS().DeCompress("testo semplice"));
    }

    [Fact]
    public void ConvertXmlDocumentToStringEmptiesTheNodeUnderItwo()
    {
        var ws = new CLS_IVAWS();
        var xd = ws.ConvertStringToXMLDocument("<root><itwo><a>1</a><segreto>xyz</segreto></itwo></root>");
        string txt = ws.ConvertXmlDocumentToString(xd, "segreto");
        Assert.Contains("<!-- segreto -->", txt);
        Assert.Contains("<segreto />", txt);
        Assert.DoesNotContain("xyz", txt);
    }

    [Fact]
    public void SearchNodeCopiesTheMatch()
    {
        var ws = new CLS_IVAWS();
        var xd = ws.ConvertStringToXMLDocument("<root><p id=\"a\">uno</p><p id=\"b\">due</p></root>");
        Assert.Equal("<serialize><p id=\"b\">due</p></serialize>", ws.SearchNode(xd, "//p[@id='b']").OuterXml);
        Assert.Equal("<serialize></serialize>", ws.SearchNode(xd, "//q").OuterXml);
        Assert.Equal("<serialize><p id=\"a\">uno</p><p id=\"b\">due</p></serialize>", ws.SearchNode(xd, "//p").OuterXml);
    }
}
