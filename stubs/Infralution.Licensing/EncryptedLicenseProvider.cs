// Stand-in for the Infralution.Licensing licence-key library (EncryptedLicenseProvider, EncryptedLicense).
// Only the members Obtaza.Licensing calls. It can make no key and accepts none: every key is refused.
namespace Infralution.Licensing
{
    public class EncryptedLicense
    {
        public string ProductInfo { get; private set; }
        public string LicenseKey { get; private set; }
    }

    public class EncryptedLicenseProvider
    {
        // Always refuses: no licence is given for any parameters or key.
        public EncryptedLicense ValidateLicenseKey(string parameters, string key)
        {
            return null;
        }
    }
}
