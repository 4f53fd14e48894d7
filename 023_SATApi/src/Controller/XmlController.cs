using System;
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Serialization;

namespace SAT.Api.Controller
{
    public class XMLController
    {
        /// <summary>
        /// Create an XML and return it as a string
        /// </summary>
        /// <param name="YourClassObject">Object to serialize</param>
        /// <returns>Returns the XML formated in string type</returns>
        /// <example>string MyXML = CreateXML( myobject ) </example>
        public static string CreateXML(Object YourClassObject)
        {
            var xmlDoc = new XmlDocument(); //Represents an XML document, Initializes a new instance of the XmlDocument class.          
            var xmlSerializer = new XmlSerializer(YourClassObject.GetType());

            using (var memoryStream = new MemoryStream())
            {
                var ns = new XmlSerializerNamespaces();
                // Mapping the empty prefix to the empty namespace keeps the serializer from adding
                // the xsi and xsd declarations to the root element.
                ns.Add("", "");  // to remove namespace tags(xmlns:xsi= , xmlns:xsd= )

                xmlSerializer.Serialize(memoryStream, YourClassObject, ns);
                // The serializer leaves the stream positioned at its end, so rewind before loading
                // or the document reads nothing.
                memoryStream.Position = 0;
                xmlDoc.Load(memoryStream);
                // InnerXml includes the XML declaration the serializer wrote, but not the
                // formatting whitespace.
                return xmlDoc.InnerXml;
            }
        }

        /// <summary>
        /// Create a Class from an XML
        /// </summary>
        /// <param name="XMLString">Your XML "string"</param>
        /// <param name="YourClassObject">Class this XML schema "Class Ojbect .net"</param>
        /// <returns>return the Object.</returns>
        public static Object CreateObject(string XMLString, Object YourClassObject)
        {
            XmlSerializer xmlSerializer = new XmlSerializer(YourClassObject.GetType());
            // Only the type of the passed object is used; its current values are discarded and a
            // new instance is returned.
            YourClassObject = xmlSerializer.Deserialize(new StringReader(XMLString));
            return YourClassObject;
        }

        /// <summary>
        /// Retorna o objeto do tipo XmlDocument com os valores do objeto passado como parametro
        /// </summary>
        /// <value>XmlDocument</value>
        /// <param name="YourClassObject">Object to serialize</param>
        public static XmlDocument CreateXmlDoc(Object YourClassObject)
        {
            var xDoc = new XmlDocument();
            var xmlSerializer = new XmlSerializer(YourClassObject.GetType());

            using (var tempStream = new MemoryStream())
            {
                // Unlike CreateXML, no empty namespace map is passed, so the xsi and xsd
                // declarations stay on the root.
                xmlSerializer.Serialize(tempStream, YourClassObject);
                tempStream.Position = 0;
                xDoc.Load(tempStream);
                return xDoc;
            }
        }

        /// <summary>
        /// Método que recebe uma string contendo um arquivo XML e cria um objeto XmlDocument retornando o mesmo
        /// </summary>
        /// <param name="XML">String contendo o arquivo XML</param>
        public static XmlDocument CreateXmlDocByString(string XML)
        {
            var xmlDoc = new XmlDocument();
            xmlDoc.LoadXml(XML);
            return xmlDoc;
        }

        /// <summary>
        /// Method that create a xml file
        /// <param name="XML">XML was created in this application</param>
        /// <param name="FolderPath">Folder where we are going to save it</param>
        /// <param name="FileName">Name of this file</param>
        /// <param name="Indent">Tells if it should be indented</param>
        /// </summary>
        public static string CreateXmlFile(string XML, string FolderPath, string FileName, bool Indent = true)
        {
            string result = default(string);

            // Any null or empty argument writes nothing and returns an empty string instead of a
            // path.
            if (string.IsNullOrEmpty(XML) || string.IsNullOrEmpty(FolderPath) || string.IsNullOrEmpty(FileName))
                return "";

            // Appends a backslash only when missing, so "C:\out" and "C:\out\" give the same file
            // path.
            FolderPath = FolderPath + (FolderPath.EndsWith(@"\") ? "" : @"\");
            // The ".xml" extension is always added, so a FileName of "nota.xml" becomes
            // "nota.xml.xml".
            result = FolderPath + FileName + ".xml";
            if (!Directory.Exists(FolderPath))
                Directory.CreateDirectory(FolderPath);

            // An existing file with the same name is overwritten.
            if (Indent)
                File.WriteAllText(result, PrettyXml(XML));
            else
                File.WriteAllText(result, XML);

            return result;
        }

        /// <summary>
        /// Retorna a string xml formatada com indentação
        /// </summary>
        /// <param name="xml">String contendo o arquivo XML</param>
        public static string PrettyXml(string xml)
        {
            StringBuilder sb = new StringBuilder();
            // Parsing as an element drops any XML declaration, and it is not written back.
            XElement root = XElement.Parse(xml);
            XmlWriterSettings settings = new XmlWriterSettings
            {
                OmitXmlDeclaration = true,
                Indent = true,
                NewLineOnAttributes = false
            };
            using (XmlWriter writer = XmlWriter.Create(sb, settings))
            {
                root.Save(writer);
            }
            return sb.ToString();
        }
    }
}
