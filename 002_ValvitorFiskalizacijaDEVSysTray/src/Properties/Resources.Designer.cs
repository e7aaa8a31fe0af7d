namespace Valvitor.FiskalizacijaDEV.SysTray.Properties
{
    /// <summary>
    /// The program's resources (Resources.resx).
    /// </summary>
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                    resourceMan = new global::System.Resources.ResourceManager("Valvitor.FiskalizacijaDEV.SysTray.Properties.Resources", typeof(Resources).Assembly);
                return resourceMan;
            }
        }

        /// <summary>
        /// The program's icon (a blank placeholder).
        /// </summary>
        internal static global::System.Drawing.Icon MainIcon
        {
            get { return (global::System.Drawing.Icon)ResourceManager.GetObject("MainIcon"); }
        }
    }
}
