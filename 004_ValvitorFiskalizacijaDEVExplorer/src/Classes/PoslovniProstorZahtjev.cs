/*
 * Holds a premises request without an envelope, filled field by field by
 * BusinessClass.LoadPoslovniProstorZahtjev; every value is the element's raw text, with no parsing
 * of dates or numbers, and missing elements leave null.
 */
using System;

namespace Valvitor.FiskalizacijaDEV.Explorer.Classes {
    public class PoslovniProstorZahtjev {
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
    }
}
