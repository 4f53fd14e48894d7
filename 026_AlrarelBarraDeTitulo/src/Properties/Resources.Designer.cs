namespace Alrarel.BarraDeTitulo.Properties
{
    /// <summary>
    /// The images of Resources.resx (blank placeholders) that the designers read.
    /// </summary>
    internal static class Resources
    {
        private static System.Resources.ResourceManager resourceMan;

        internal static System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                    resourceMan = new System.Resources.ResourceManager("Alrarel.BarraDeTitulo.Properties.Resources", typeof(Resources).Assembly);
                return resourceMan;
            }
        }

        internal static System.Globalization.CultureInfo Culture { get; set; }

        internal static System.Drawing.Bitmap BtnAjuda25 => (System.Drawing.Bitmap)ResourceManager.GetObject("BtnAjuda25", Culture);
        internal static System.Drawing.Bitmap BtnFechar32 => (System.Drawing.Bitmap)ResourceManager.GetObject("BtnFechar32", Culture);
        internal static System.Drawing.Bitmap BtnMaximizar25 => (System.Drawing.Bitmap)ResourceManager.GetObject("BtnMaximizar25", Culture);
        internal static System.Drawing.Bitmap BtnRestaurar25 => (System.Drawing.Bitmap)ResourceManager.GetObject("BtnRestaurar25", Culture);
        internal static System.Drawing.Bitmap BtnVideo25 => (System.Drawing.Bitmap)ResourceManager.GetObject("BtnVideo25", Culture);
    }
}
