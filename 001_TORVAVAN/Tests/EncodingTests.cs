using System;
using System.IO;
using System.Text;
using ICSharpCode.SharpZipLib.Zip.Compression.Streams;
using TORVAVAN;
using Xunit;

public class EncodingTests
{
    private readonly CGCLS_FISCLINKWS ws = new CGCLS_FISCLINKWS();

    [Fact]
    public void HashIsLowercaseHexOfAsciiBytes()
    {
        Assert.Equal("ba7816bf8f01cfea414140de5dae2223b00361a396177a9cb410ff61f20015ad", ws.getHashSha256("abc"));
        // Non-ASCII characters become '?' before hashing.
        Assert.Equal(ws.getHashSha256("?"), ws.getHashSha256("é"));
    }

    [Fact]
    public void DeCompressInflatesBase64Zlib()
    {
        var ms = new MemoryStream();
        using (var z = new DeflaterOutputStream(ms))
        {
            var b = Encoding.UTF8.GetBytes("comunicazione è ok");
            z.Write(b, 0, b.Length);
        }
        Assert.Equal("comunicazione è ok", ws.DeCompress(Convert.ToBase64String(ms.ToArray())));
    }

    [Fact]
    public void DecodeBase64ReadsUtf8()
    {
        Assert.Equal("perché", ws.DecodeBase64(Convert.ToBase64String(Encoding.UTF8.GetBytes("perché"))));
    }

    [Fact]
    public void Base64BynaryGivesTheBase64Characters()
    {
        var bytes = new byte[] { 0, 1, 2, 250 };
        Assert.Equal(Convert.ToBase64String(bytes), Encoding.ASCII.GetString(ws.base64Bynary(bytes)));
    }
}
