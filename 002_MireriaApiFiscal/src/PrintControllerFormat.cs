/*
 * Lists every image format that ImageFormat exposes as a public static property of its own type.
 * Each one is paired with its property name and with the installed encoder whose format Guid
 * matches, so callers can pick an encoder without touching ImageFormat.Icon directly. Formats
 * builds a new array on every read and calls GetImageCodecInfo once per format.
 */
using System;
using System.Drawing.Imaging;
using System.Collections;
using System.Reflection;

namespace  Mireria.ApiFiscal
{
	/// <summary>
	///  Virou classe interna do ApiFiscal por conta da implementação do QR Code
	/// Classe retirada da internet porque dava pau se invocar a ImageFormat.Icon devido a SetOfWindowsPropertiesToIcon
	/// 
	/// 1.2.1.1/1.3.1.3 - Ficou internal por causa do namespace pai
	/// </summary>
	/// <remarks>https://social.msdn.microsoft.com/Forums/en-US/ac25031c-8d71-42aa-b6ea-a261411c745b/cannot-save-windowsicon-using-systemdrawingimagingimageformaticon-anywhere-in-c?forum=csharpgeneral</remarks>
 	internal class PrintControllerFormat{

 		public string  Name { get { return _Name; }}
 		private string _Name = String.Empty;

 		public ImageFormat Format { get { return _Format; }}
 		private ImageFormat _Format = null;
 		
 		public ImageCodecInfo Codec { get { return _Codec; }}
 		private ImageCodecInfo _Codec = null;

 		private PrintControllerFormat(){}
 	
 		/// <summary>
 		/// Rebuilt by reflection on each read. Only properties typed ImageFormat are kept, in
 		/// whatever order GetProperties returns them.
 		/// </summary>
 		public static PrintControllerFormat[] Formats
		{
			get
			{
				ArrayList formatList = new ArrayList();
				
				Type refType = typeof(ImageFormat);				
				
				PropertyInfo[] propInfo = refType.GetProperties(BindingFlags.Public | BindingFlags.Static);
				foreach (PropertyInfo pInfo in propInfo)
					if (pInfo.PropertyType == refType)
					{
						PrintControllerFormat format = new PrintControllerFormat();
						format._Name   = pInfo.Name;
						format._Format = (ImageFormat)pInfo.GetValue(null, null);
						format._Codec  = GetImageCodecInfo(format._Format);
						formatList.Add(format);
					}
				PrintControllerFormat[] formats = new PrintControllerFormat[formatList.Count];
				formatList.CopyTo(formats);
				return formats;
			}
		}
		
		public static ImageCodecInfo GetImageCodecInfo(ImageFormat format)
		{
			ImageCodecInfo[] infos = ImageCodecInfo.GetImageEncoders();
			foreach (ImageCodecInfo info in infos)
				if (info.FormatID == format.Guid)
					return info;
			// Reached when no installed encoder has this format's Guid, so that format's wrapper
			// gets a null Codec and callers must check it before saving.
			return null;
		}
 	}

}
