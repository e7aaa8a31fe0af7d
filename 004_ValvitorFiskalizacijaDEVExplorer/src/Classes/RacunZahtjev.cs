/*
 * Holds an invoice request without an envelope, set by BusinessClass.LoadRacunZahtjev from raw
 * element text; amounts and dates stay strings, and repeated tax elements leave only the last
 * value.
 */
using System;

namespace Valvitor.FiskalizacijaDEV.Explorer.Classes {
    public class RacunZahtjev {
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
    }
}
