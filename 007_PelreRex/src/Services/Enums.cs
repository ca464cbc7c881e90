/*
 * Enumerations for version checking, URL parameter style and splash screen toggling.
 */
namespace PelreRex.Services
{
    public enum CheckVersionFlag : int { Yes = 0, No = 1 };
    public enum URLParameterType : int { AshCode = 0, QueryString = 1 };
    public enum EnableSplashScreenFlag : int { Enable = 0, Disable = 1 };
}
