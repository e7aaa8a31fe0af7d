using System;
using System.Globalization;

namespace Valvitor.FiskalizacijaDEV.PopratneFunkcije
{
    public class Razno
    {
        /// <summary>
        /// A date in the form the CIS expects (dd.MM.yyyy).
        /// </summary>
        public static string FormatirajDatum(DateTime datum)
        {
            return datum.ToString("dd.MM.yyyy", CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// A date and time in the form of the CIS message header (dd.MM.yyyyTHH:mm:ss).
        /// </summary>
        public static string FormatirajDatumVrijeme(DateTime datumVrijeme)
        {
            return datumVrijeme.ToString("dd.MM.yyyy'T'HH:mm:ss", CultureInfo.InvariantCulture);
        }
    }
}
