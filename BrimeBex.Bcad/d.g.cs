namespace BrimeBex.d
{
    /// <summary>
    /// The strings that Commons3 uses; the VB twin (BrimeBex/Commons3.vb) uses the same
    /// ones at the same places.
    /// </summary>
    internal static class g
    {
        /// <summary>The maker's activation password is not in these sources: this stand-in is a
        /// random value made for each run, so no caller can match it.</summary>
        private static readonly string password = System.Guid.NewGuid().ToString();

        /// <summary>The activation password.</summary>
        internal static string A() => password;

        /// <summary>The empty string.</summary>
        internal static string a() => "";

        /// <summary>The message for a destination layout name that exists; the name follows.</summary>
        internal static string B() => "Destination Layoutname already exists:";

        /// <summary>The name of the temporary block of a copied layout.</summary>
        internal static string b() => "TmpLayoutBlock";

        /// <summary>The message for a drawing that is not open in the editor.</summary>
        internal static string C() => "The drawing is not open in the editor.";

        /// <summary>The system variable of the current viewport.</summary>
        internal static string c() => "CVPORT";

        /// <summary>The message for objects in model space.</summary>
        internal static string D() => "Not available in model space.";
    }
}
