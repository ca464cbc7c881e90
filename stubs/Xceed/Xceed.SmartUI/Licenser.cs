// Stand-in for the licenser of Xceed.SmartUI: holds the key the program sets; checks nothing.
namespace Xceed.SmartUI
{
	public static class Licenser { public static string LicenseKey { get; set; } }
}
