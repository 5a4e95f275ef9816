/// <summary>
/// Holds refreshToken, accessToken and tokenType strings, all null until assigned.
/// </summary>
public class TokenObject
{
    public string refreshToken { get; set; }
    public string accessToken { get; set; }
    public string tokenType { get; set; }
}
