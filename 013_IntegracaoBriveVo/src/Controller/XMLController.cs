/*
 * Deserializes an XML string into a new object of the same runtime type as the instance passed in.
 * The instance only supplies that type, and the new object is returned.
 */
using System;
using System.IO;
using System.Xml.Serialization;

namespace IntegracaoBriveVo.Controller
{
    class XMLController
    {
        public static Object CreateObject(String XMLString, Object YourClassObject)
        {
            XmlSerializer xs = new XmlSerializer(YourClassObject.GetType());
            StringReader txtStringReader = new StringReader(XMLString);
            YourClassObject = xs.Deserialize(txtStringReader);
            return YourClassObject;
        }
    }
}
