/// <summary>
/// Wraps a single nonce string, which stays null until assigned.
/// </summary>
public class NonceObject
{
    public string nonce { get; set; }
}
