/*
 * Holds the fields that BusinessClass.LoadPoslovniProstorOdgovor reads from a premises response,
 * all as raw strings; fields not present in the file stay null.
 */
using System;

namespace Valvitor.FiskalizacijaDEV.Explorer.Classes {
    public class PoslovniProstorOdgovor {
        public String IdPoruke { get; set; }
        public String DatumVrijeme { get; set; }
        public String Id { get; set; }
        public String URI { get; set; }
        public string DigestValue { get; set; }
        public string SignatureValue { get; set; }
        public string X509IssuerName { get; set; }
        public string X509SerialNumber { get; set; }
        public string X509Certificate { get; set; }
    }
}
