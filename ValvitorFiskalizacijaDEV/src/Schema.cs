using System.Xml.Serialization;

namespace Valvitor.FiskalizacijaDEV.Schema
{
    /// <summary>
    /// Namespace of the CIS types; every element is written with the "tns" prefix.
    /// </summary>
    public static class Cis
    {
        public const string Namespace = "http://www.apis-it.hr/fin/2012/types/f73";
    }

    /// <summary>
    /// The business premises request; Id is what the signature's Reference points at.
    /// </summary>
    [XmlRoot("PoslovniProstorZahtjev", Namespace = Cis.Namespace)]
    public class PoslovniProstorZahtjev
    {
        [XmlAttribute]
        public string Id { get; set; }
        public ZaglavljeType Zaglavlje { get; set; }
        public PoslovniProstorType PoslovniProstor { get; set; }
    }

    [XmlType(Namespace = Cis.Namespace)]
    public class ZaglavljeType
    {
        public string IdPoruke { get; set; }
        public string DatumVrijeme { get; set; }
    }

    [XmlType(Namespace = Cis.Namespace)]
    public class PoslovniProstorType
    {
        public string Oib { get; set; }
        public string OznPoslProstora { get; set; }
        public AdresniPodatakType AdresniPodatak { get; set; }
        public string RadnoVrijeme { get; set; }
        public string DatumPocetkaPrimjene { get; set; }
        public string SpecNamj { get; set; }
    }

    [XmlType(Namespace = Cis.Namespace)]
    public class AdresniPodatakType
    {
        /// <summary>
        /// The premises' address, an AdresaType.
        /// </summary>
        [XmlElement("Adresa", typeof(AdresaType))]
        public object Item { get; set; }
    }

    [XmlType(Namespace = Cis.Namespace)]
    public class AdresaType
    {
        public string Ulica { get; set; }
        public string KucniBroj { get; set; }
        public string KucniBrojDodatak { get; set; }
        public string BrojPoste { get; set; }
        public string Naselje { get; set; }
        public string Opcina { get; set; }
    }
}
