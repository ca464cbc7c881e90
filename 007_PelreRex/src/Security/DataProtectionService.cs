using System;
using System.Text;

namespace PelreRex.Security
{
    /// <summary>
    /// Encoding of the licence file and of the licensing web service's replies: Base64 of the UTF-16 text, as the
    /// suite's Obtaza.Security.DataProtectionService writes it.
    /// </summary>
    internal class DataProtectionService
    {
        public static String EncryptText(String text)
        {
            try { return Convert.ToBase64String(Encoding.Unicode.GetBytes(text)); }
            catch (Exception ex) { throw new Exception(Messages.Error_EncryptioneError(ex), ex); }
        }

        public static String DecryptText(String text)
        {
            try { return Encoding.Unicode.GetString(Convert.FromBase64String(text)); }
            catch (Exception ex) { throw new Exception(Messages.Error_DecryptionError(ex), ex); }
        }
    }
}
