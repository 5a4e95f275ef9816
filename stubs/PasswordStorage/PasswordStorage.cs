// Stand-in for the maker's security library (not available here): only the class and the one
// method that 001's Login calls on the proxy password read from ProxyConfig.xml.
// XORDecrypt is a reversible XOR of the text with this stand-in's own key (XOR it again to encrypt).
using System.Text;

namespace TeamSystem.Alyante.Security
{
    public class PasswordStorage
    {
        private const string Key = "stub-proxy-key";

        public string XORDecrypt(string text)
        {
            var sb = new StringBuilder(text.Length);
            for (int i = 0; i < text.Length; i++)
                sb.Append((char)(text[i] ^ Key[i % Key.Length]));
            return sb.ToString();
        }
    }
}
