// Stand-in for the licenser of Xceed.Chart: holds the key the program sets; checks nothing.
namespace Xceed.Chart
{
	public static class Licenser { public static string LicenseKey { get; set; } }
}
