namespace DraleRen.Properties
{
    /// <summary>
    /// Strongly typed access to Properties/Resources.resx.
    /// </summary>
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                    resourceMan = new global::System.Resources.ResourceManager("DraleRen.Properties.Resources", typeof(Resources).Assembly);
                return resourceMan;
            }
        }

        internal static global::System.Globalization.CultureInfo Culture { get; set; }

        private static global::System.Drawing.Icon GetIcon(string name)
        {
            return (global::System.Drawing.Icon)ResourceManager.GetObject(name, Culture);
        }

        internal static global::System.Drawing.Icon file { get { return GetIcon("file"); } }
        internal static global::System.Drawing.Icon Icon_Blank { get { return GetIcon("Icon_Blank"); } }
        internal static global::System.Drawing.Icon Success { get { return GetIcon("Success"); } }
        internal static global::System.Drawing.Icon Fail { get { return GetIcon("Fail"); } }
        internal static global::System.Drawing.Icon Skipped { get { return GetIcon("Skipped"); } }
        internal static global::System.Drawing.Icon Envelope { get { return GetIcon("Envelope"); } }
        internal static global::System.Drawing.Icon Icon_Settings { get { return GetIcon("Icon_Settings"); } }
    }
}
