// Stand-in for the tax service's central information system (CIS) server, for running and testing
// on this machine: a small SOAP server on 127.0.0.1:<port> that answers the business premises
// request (after checking its XML signature and fields) and the echo request.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml;

namespace CisServer
{
    public static class Program
    {
        private const string SoapNamespace = "http://schemas.xmlsoap.org/soap/envelope/";
        private const string CisNamespace = "http://www.apis-it.hr/fin/2012/types/f73";

        public static int Main(string[] args)
        {
            int port;
            if (args.Length != 1 || !int.TryParse(args[0], out port))
            {
                Console.Error.WriteLine("usage: CisServer.exe <port>");
                return 2;
            }
            // This stub listens on plain HTTP at the loopback address only, whereas the CIS itself
            // is reached over HTTPS.
            HttpListener listener = new HttpListener();
            listener.Prefixes.Add(string.Format("http://127.0.0.1:{0}/", port));
            listener.Start();
            Console.WriteLine("CIS stand-in listening on http://127.0.0.1:{0}/", port);
            while (true)
            {
                HttpListenerContext context = listener.GetContext();
                try
                {
                    XmlDocument zahtjev = new XmlDocument() { PreserveWhitespace = true };
                    zahtjev.Load(context.Request.InputStream);
                    Odgovori(context.Response, 200, Obradi(zahtjev));
                }
                catch (Exception e)
                {
                    Console.Error.WriteLine(e.Message);
                    Odgovori(context.Response, 400, e.Message);
                }
            }
        }

        /// <summary>
        /// The answer envelope to a request envelope.
        /// </summary>
        public static string Obradi(XmlDocument zahtjev)
        {
            XmlElement poruka = null;
            foreach (XmlNode node in zahtjev.GetElementsByTagName("Body", SoapNamespace)[0].ChildNodes)
                if (node is XmlElement) { poruka = (XmlElement)node; break; }
            if (poruka == null || poruka.NamespaceURI != CisNamespace)
                throw new ArgumentException("no CIS message in the SOAP body");

            switch (poruka.LocalName)
            {
                case "EchoRequest":
                    return Omotnica(string.Format("<tns:EchoResponse xmlns:tns=\"{0}\">{1}</tns:EchoResponse>",
                        CisNamespace, Escape(poruka.InnerText)));
                case "PoslovniProstorZahtjev":
                    return PoslovniProstorOdgovor(zahtjev, poruka);
                default:
                    throw new ArgumentException("unknown CIS message " + poruka.LocalName);
            }
        }

        private static string PoslovniProstorOdgovor(XmlDocument dokument, XmlElement zahtjev)
        {
            List<string> greske = new List<string>();
            Provjeri(greske, zahtjev, "Zaglavlje/IdPoruke", ".+");
            Provjeri(greske, zahtjev, "Zaglavlje/DatumVrijeme", @"\d\d\.\d\d\.\d{4}T\d\d:\d\d:\d\d");
            Provjeri(greske, zahtjev, "PoslovniProstor/Oib", @"\d{11}");
            Provjeri(greske, zahtjev, "PoslovniProstor/OznPoslProstora", "[0-9a-zA-Z]{1,20}");
            Provjeri(greske, zahtjev, "PoslovniProstor/AdresniPodatak/Adresa", null);
            Provjeri(greske, zahtjev, "PoslovniProstor/RadnoVrijeme", ".+");
            Provjeri(greske, zahtjev, "PoslovniProstor/DatumPocetkaPrimjene", @"\d\d\.\d\d\.\d{4}");
            Provjeri(greske, zahtjev, "PoslovniProstor/SpecNamj", @"\d{11}");
            string potpis = ProvjeriPotpis(dokument, zahtjev);
            if (potpis != null)
                greske.Add(potpis);

            // The answer is built unsigned in this stub, while answers from the CIS carry an XML
            // signature of their own, so nothing here gives a client a signature on the answer to
            // check.
            StringBuilder odgovor = new StringBuilder();
            odgovor.AppendFormat("<tns:PoslovniProstorOdgovor xmlns:tns=\"{0}\" Id=\"PoslovniProstorOdgovor\"><tns:Zaglavlje>", CisNamespace);
            odgovor.AppendFormat("<tns:IdPoruke>{0}</tns:IdPoruke>", Escape(Tekst(zahtjev, "Zaglavlje/IdPoruke")));
            odgovor.AppendFormat("<tns:DatumVrijeme>{0}</tns:DatumVrijeme></tns:Zaglavlje>",
                DateTime.Now.ToString("dd.MM.yyyy'T'HH:mm:ss", CultureInfo.InvariantCulture));
            if (greske.Count > 0)
            {
                odgovor.Append("<tns:Greske>");
                foreach (string greska in greske)
                    odgovor.AppendFormat("<tns:Greska><tns:SifraGreske>s001</tns:SifraGreske><tns:PorukaGreske>{0}</tns:PorukaGreske></tns:Greska>", Escape(greska));
                odgovor.Append("</tns:Greske>");
                Console.WriteLine("premises request answered with errors: " + string.Join("; ", greske));
            }
            else
                Console.WriteLine("premises request accepted: " + Tekst(zahtjev, "Zaglavlje/IdPoruke"));
            odgovor.Append("</tns:PoslovniProstorOdgovor>");
            return Omotnica(odgovor.ToString());
        }

        /// <summary>
        /// Adds an error when the element at that path (tns: elements) is missing or its text does not
        /// match the pattern; a null pattern asks only that the element is there.
        /// </summary>
        private static void Provjeri(List<string> greske, XmlElement zahtjev, string putanja, string uzorak)
        {
            XmlNode element = Element(zahtjev, putanja);
            if (element == null)
                greske.Add(putanja + ": nedostaje");
            else if (uzorak != null && !Regex.IsMatch(element.InnerText, "^(" + uzorak + ")$"))
                greske.Add(string.Format("{0}: neispravna vrijednost \"{1}\"", putanja, element.InnerText));
        }

        private static XmlNode Element(XmlElement zahtjev, string putanja)
        {
            XmlNamespaceManager ns = new XmlNamespaceManager(zahtjev.OwnerDocument.NameTable);
            ns.AddNamespace("tns", CisNamespace);
            return zahtjev.SelectSingleNode("tns:" + putanja.Replace("/", "/tns:"), ns);
        }

        private static string Tekst(XmlElement zahtjev, string putanja)
        {
            XmlNode element = Element(zahtjev, putanja);
            return element == null ? "" : element.InnerText;
        }

        /// <summary>
        /// Null when the request carries an enveloped signature of itself that verifies with the
        /// certificate in its KeyInfo, else what is wrong.
        /// </summary>
        private static string ProvjeriPotpis(XmlDocument dokument, XmlElement zahtjev)
        {
            XmlNodeList potpisi = zahtjev.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl);
            if (potpisi.Count != 1)
                return "Signature: nedostaje";
            SignedXml signedXml = new SignedXml(dokument);
            signedXml.LoadXml((XmlElement)potpisi[0]);
            if (signedXml.SignedInfo.References.Count != 1
                || ((Reference)signedXml.SignedInfo.References[0]).Uri != "#" + zahtjev.GetAttribute("Id"))
                return "Signature: ne potpisuje zahtjev";
            X509Certificate2 certifikat = null;
            foreach (KeyInfoClause clause in signedXml.KeyInfo)
                if (clause is KeyInfoX509Data && ((KeyInfoX509Data)clause).Certificates != null)
                    certifikat = (X509Certificate2)((KeyInfoX509Data)clause).Certificates[0];
            if (certifikat == null)
                return "Signature: nema certifikata";
            return signedXml.CheckSignature(certifikat, true) ? null : "Signature: potpis nije valjan";
        }

        private static string Omotnica(string tijelo)
        {
            return string.Format("<soapenv:Envelope xmlns:soapenv=\"{0}\"><soapenv:Body>{1}</soapenv:Body></soapenv:Envelope>",
                SoapNamespace, tijelo);
        }

        private static string Escape(string tekst)
        {
            return System.Security.SecurityElement.Escape(tekst);
        }

        private static void Odgovori(HttpListenerResponse response, int status, string tekst)
        {
            byte[] podaci = Encoding.UTF8.GetBytes(tekst);
            response.StatusCode = status;
            response.ContentType = "text/xml; charset=utf-8";
            response.ContentLength64 = podaci.Length;
            response.OutputStream.Write(podaci, 0, podaci.Length);
            response.Close();
        }
    }
}
