// Stand-in for the outside licence client JTBW_Commands, which the app asks whether it is licensed
// or in a purchase trial, and to which it hands an activation key. The stand-in always refuses:
// not licensed, not a purchase trial, every key refused, whatever the arguments, settings or date.
// The meaning of the arguments is the client's own; the stand-in looks at none of them.

public static class JTBW_Commands
{
    /// <summary>The client that the app asks.</summary>
    public static readonly LicenceClient ch = new LicenceClient();

    /// <summary>The answer that means "licensed" or "key accepted"; the stand-in never gives it.</summary>
    public const int ci = 1;
}

public sealed class LicenceClient
{
    internal LicenceClient() { }

    /// <summary>Refused: never ci.</summary>
    public int Licensed(bool option1, bool option2, bool option3) => Refused;

    public bool IsPurchaseTrial => false;

    /// <summary>Refused: never ci.</summary>
    public int EnterActivationKey(string key, long option) => Refused;

    private const int Refused = 0;
}
