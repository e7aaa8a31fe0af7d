using System.IO;
using System.Xml.Serialization;

namespace Valvitor.FiskalizacijaDEV.SysTray
{
    /// <summary>
    /// The settings of ConfigurationForm, kept in Configuration.xml in the program's folder. A value
    /// that was never saved is null.
    /// </summary>
    public class Configuration
    {
        public const string FileName = "Configuration.xml";

        public string OIB { get; set; }
        public string USustavuPDV { get; set; }
        public string OznakaPoslProstora { get; set; }
        public string OznakaNaplatnogUredjaja { get; set; }
        public string OznakaSlijednosti { get; set; }
        public string Ulica { get; set; }
        public string KucniBroj { get; set; }
        public string DodatakKucnomBroju { get; set; }
        public string Posta { get; set; }
        public string Naselje { get; set; }
        public string Opcina { get; set; }
        public string RadnoVrijeme { get; set; }
        public string DatumPocetka { get; set; }
        public string OznakaZatvaranja { get; set; }
        public string OIBprogramera { get; set; }
        public string CertificateSubject { get; set; }
        public string RequestFile { get; set; }
        public string ResponseFile { get; set; }
        public string Url { get; set; }

        /// <summary>
        /// Writes the configuration into Configuration.xml in that folder.
        /// </summary>
        public void Save(string path)
        {
            using (StreamWriter file = new StreamWriter(Path.Combine(path, FileName)))
                new XmlSerializer(typeof(Configuration)).Serialize(file, this);
        }

        /// <summary>
        /// The configuration saved in that folder, or an empty one when there is none.
        /// </summary>
        public static Configuration Load(string path)
        {
            string fileName = Path.Combine(path, FileName);
            if (!File.Exists(fileName))
                return new Configuration();
            using (StreamReader file = new StreamReader(fileName))
                return (Configuration)new XmlSerializer(typeof(Configuration)).Deserialize(file);
        }
    }
}
