/*
 * Holds an invoice request read from a SOAP envelope, set by
 * BusinessClass.LoadRacunZahtjevWithSignature: the invoice fields of RacunZahtjev plus signature
 * parts, all raw strings or null.
 */
using System;

namespace Valvitor.FiskalizacijaDEV.Explorer.Classes {

    public class RacunZahtjevWithSignature {
        public String IdPoruke { get; set; }
        public String DatumVrijeme { get; set; }
        public String Oib { get; set; }
        public String USustPdv { get; set; }
        public String DatVrijeme { get; set; }
        public String OznSlijed { get; set; }
        public String BrOznRac { get; set; }
        public String OznPosPr { get; set; }
        public String OznNapUr { get; set; }
        public String Stopa { get; set; }
        public string Osnovica { get; set; }
        public String Iznos { get; set; }
        public String IznosUkupno { get; set; }
        public String NacinPlac { get; set; }
        public string OibOper { get; set; }
        public string ZastKod { get; set; }
        public string NakDost { get; set; }
        /// <summary>
        /// Id and URI are read from attributes, the request element's Id and the Reference
        /// element's URI, while the other properties come from element text.
        /// </summary>
        public string Id { get; set; }
        public string URI { get; set; }
        public string DigestValue { get; set; }
        public string SignatureValue { get; set; }
        public string X509IssuerName { get; set; }
        public string X509SerialNumber { get; set; }
        public string X509Certificate { get; set; }
    }
}
