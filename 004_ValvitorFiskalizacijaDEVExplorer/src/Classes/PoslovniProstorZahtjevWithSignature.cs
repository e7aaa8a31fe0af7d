/*
 * Holds a premises request read from a SOAP envelope: the same address fields as
 * PoslovniProstorZahtjev plus signature parts, all raw strings set by
 * BusinessClass.LoadPoslovniProstorZahtjevWithSignature.
 */
using System;

namespace Valvitor.FiskalizacijaDEV.Explorer.Classes {
    public class PoslovniProstorZahtjevWithSignature {

        public String IdPoruke { get; set; }
        public String DatumVrijeme { get; set; }
        public String Oib { get; set; }
        public String OznPoslProstora { get; set; }

        public String Ulica { get; set; }

        public String KucniBroj { get; set; }

        public string KucniBrojDodatak { get; set; }

        public String BrojPoste { get; set; }

        public String Naselje { get; set; }

        public String Opcina { get; set; }

        public String RadnoVrijeme { get; set; }

        public String DatumPocetkaPrimjene { get; set; }

        public String DigestValue { get; set; }

        public string SignatureValue { get; set; }

        public string X509IssuerName { get; set; }

        public string X509SerialNumber { get; set; }

        public string X509Certificate { get; set; }

        /// <summary>
        /// Comes from the Reference element's URI attribute, not from element text, and is null
        /// when that attribute is absent.
        /// </summary>
        public string URI { get; set; }

        /// <summary>
        /// Comes from the Id attribute of the request element.
        /// </summary>
        public string Id { get; set; }
    }
}
