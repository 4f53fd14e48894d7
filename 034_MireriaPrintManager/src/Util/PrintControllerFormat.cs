/*
 * Lists the public static ImageFormat properties found by reflection, pairing each property's name
 * and value with the first installed encoder whose FormatID matches the format's Guid. Formats
 * builds a new array on every read, so callers should cache it if they read it often. Codec stays
 * null for any format with no matching encoder. Instances come only from Formats, because the
 * constructor is private.
 */
using System;
using System.Collections;
using System.Drawing.Imaging;
using System.Reflection;

namespace Mireria.PrintManager.Util
{
    class PrintControllerFormat
    {
        public string Name { get { return _Name; } }
        public ImageFormat Format { get { return _Format; } }
        public ImageCodecInfo Codec { get { return _Codec; } }

        private string _Name = string.Empty;
        private ImageFormat _Format = null;
        private ImageCodecInfo _Codec = null;

        private PrintControllerFormat() { } // private ctor

        public static PrintControllerFormat[] Formats
        {
            get
            {
                ArrayList results = new ArrayList();
                Type ifType = typeof(ImageFormat);
                PropertyInfo[] ifPis = ifType.GetProperties(BindingFlags.Static | BindingFlags.Public);
                foreach (PropertyInfo pi in ifPis)
                {
                    // Only properties typed ImageFormat are kept, so other public static members
                    // of that type are skipped.
                    if (pi.PropertyType == ifType)
                    {
                        PrintControllerFormat formato = new PrintControllerFormat();
                        formato._Name = pi.Name;
                        // A null target is passed because the property is static.
                        formato._Format = (ImageFormat)pi.GetValue(null, null);
                        formato._Codec = GetImageCodecInfo(formato._Format);
                        results.Add(formato);
                    }
                }
                PrintControllerFormat[] items = new PrintControllerFormat[results.Count];
                results.CopyTo(items);
                return items;
            }
        }

        /// <summary>
        /// Returns default Codec for Format
        /// </summary>
        public static ImageCodecInfo GetImageCodecInfo(ImageFormat format)
        {
            ImageCodecInfo[] encoders = ImageCodecInfo.GetImageEncoders();
            // The first encoder whose FormatID equals the format Guid is returned, and null is
            // returned when no encoder matches.
            foreach (ImageCodecInfo ici in encoders) if (ici.FormatID == format.Guid) return ici;
            return null;
        }
    }
}
