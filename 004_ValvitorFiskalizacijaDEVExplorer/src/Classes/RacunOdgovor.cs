/*
 * Holds an invoice response as loaded by BusinessClass.LoadRacunOdgovor: message data, Jir and
 * signature parts, each the raw text or attribute value, or null if absent.
 */
using System;

namespace Valvitor.FiskalizacijaDEV.Explorer.Classes {
    public class RacunOdgovor {
        public String IdPoruke { get; set; }
        public String DatumVrijeme { get; set; }
        public String Jir { get; set; }
        public String Id { get; set; }
        public String URI { get; set; }
        public string DigestValue { get; set; }
        public string SignatureValue { get; set; }
        public string X509IssuerName { get; set; }
        public string X509SerialNumber { get; set; }
        public string X509Certificate { get; set; }
    }

}
