using System;
using System.IO;
using System.Net;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Text;
using System.Xml;
using System.Xml.Serialization;
using Valvitor.FiskalizacijaDEV.Schema;
using PomocneFunkcije = FiskalizacijaDEVcf.FiskalizacijaDEVcf.CertAPI.PomocneFunkcije;
using Potpisivanje = FiskalizacijaDEVcf.FiskalizacijaDEVcf.PopratneFunkcije.Potpisivanje;

namespace Valvitor.FiskalizacijaDEV.PopratneFunkcije
{
    public class CentralniInformacijskiSustavEventArgs : EventArgs
    {
        /// <summary>
        /// The SOAP envelope about to be sent.
        /// </summary>
        public XmlDocument SoapMessage { get; private set; }

        public CentralniInformacijskiSustavEventArgs(XmlDocument soapMessage)
        {
            SoapMessage = soapMessage;
        }
    }

    /// <summary>
    /// Sends messages to the tax service's central information system (CIS) at CisUrl.
    /// </summary>
    public class CentralniInformacijskiSustav
    {
        private const string SoapNamespace = "http://schemas.xmlsoap.org/soap/envelope/";

        // SignedXml only signs with a key it holds; the private key of the certificate is reached
        // through FiskalizacijaDEVcf alone, so SignedXml signs with this key and the signature value
        // is then replaced by the one FiskalizacijaDEVcf computes.
        private static readonly RSA privremeniKljuc = new RSACryptoServiceProvider(1024);

        public string CisUrl { get; set; }

        /// <summary>Raised before the message goes out.</summary>
        public event EventHandler<CentralniInformacijskiSustavEventArgs> SoapMessageSending;

        /// <summary>Raised when the CIS has answered.</summary>
        public event EventHandler<EventArgs> SoapMessageSent;

        /// <summary>
        /// Sends the business premises signed with the certificate of that subject in the user's
        /// store. Returns the answer, or null when the CIS answers with errors (Greske).
        /// </summary>
        public XmlDocument PosaljiPoslovniProstor(PoslovniProstorType poslovniProstor, string certificateSubject)
        {
            X509Certificate2 certifikat = Potpisivanje.DohvatiCertifikat(certificateSubject);
            if (certifikat == null)
                throw new ArgumentException(string.Format("Certifikat \"{0}\" nije u store-u", certificateSubject));

            PoslovniProstorZahtjev zahtjev = new PoslovniProstorZahtjev()
            {
                Id = "PoslovniProstorZahtjev",
                Zaglavlje = new ZaglavljeType()
                {
                    IdPoruke = Guid.NewGuid().ToString(),
                    DatumVrijeme = Razno.FormatirajDatumVrijeme(DateTime.Now)
                },
                PoslovniProstor = poslovniProstor
            };

            XmlDocument poruka = NovaPoruka();
            XmlElement element = (XmlElement)poruka.DocumentElement.FirstChild.AppendChild(Serijaliziraj(poruka, zahtjev));
            element.AppendChild(Potpisi(poruka, zahtjev.Id, certifikat));

            XmlDocument odgovor = Posalji(poruka);
            return odgovor.GetElementsByTagName("Greske", Cis.Namespace).Count > 0 ? null : odgovor;
        }

        /// <summary>
        /// Sends the text to the CIS's echo service and returns the text it answers.
        /// </summary>
        public string PosaljiEcho(string tekst)
        {
            XmlDocument poruka = NovaPoruka();
            XmlElement echo = poruka.CreateElement("tns", "EchoRequest", Cis.Namespace);
            echo.InnerText = tekst;
            poruka.DocumentElement.FirstChild.AppendChild(echo);

            XmlNodeList odgovor = Posalji(poruka).GetElementsByTagName("EchoResponse", Cis.Namespace);
            return odgovor.Count > 0 ? odgovor[0].InnerText : null;
        }

        /// <summary>
        /// An empty soapenv:Envelope with its Body.
        /// </summary>
        private static XmlDocument NovaPoruka()
        {
            XmlDocument poruka = new XmlDocument() { PreserveWhitespace = true };
            XmlElement envelope = poruka.CreateElement("soapenv", "Envelope", SoapNamespace);
            poruka.AppendChild(envelope);
            envelope.AppendChild(poruka.CreateElement("soapenv", "Body", SoapNamespace));
            return poruka;
        }

        private static XmlNode Serijaliziraj(XmlDocument poruka, object objekt)
        {
            XmlSerializerNamespaces prefiksi = new XmlSerializerNamespaces();
            prefiksi.Add("tns", Cis.Namespace);
            StringWriter tekst = new StringWriter();
            using (XmlWriter pisac = XmlWriter.Create(tekst, new XmlWriterSettings() { OmitXmlDeclaration = true }))
                new XmlSerializer(objekt.GetType()).Serialize(pisac, objekt, prefiksi);

            XmlDocument dokument = new XmlDocument() { PreserveWhitespace = true };
            dokument.LoadXml(tekst.ToString());
            return poruka.ImportNode(dokument.DocumentElement, true);
        }

        /// <summary>
        /// The enveloped XML signature (exc-c14n, RSA-SHA1) of the element with that Id, with the
        /// certificate in its KeyInfo.
        /// </summary>
        private static XmlNode Potpisi(XmlDocument poruka, string id, X509Certificate2 certifikat)
        {
            SignedXml signedXml = new SignedXml(poruka) { SigningKey = privremeniKljuc };
            signedXml.SignedInfo.CanonicalizationMethod = SignedXml.XmlDsigExcC14NTransformUrl;
            signedXml.SignedInfo.SignatureMethod = SignedXml.XmlDsigRSASHA1Url;

            Reference reference = new Reference("#" + id) { DigestMethod = SignedXml.XmlDsigSHA1Url };
            reference.AddTransform(new XmlDsigEnvelopedSignatureTransform());
            reference.AddTransform(new XmlDsigExcC14NTransform());
            signedXml.AddReference(reference);

            KeyInfoX509Data x509Data = new KeyInfoX509Data(certifikat);
            x509Data.AddIssuerSerial(certifikat.Issuer, certifikat.SerialNumber);
            signedXml.KeyInfo = new KeyInfo();
            signedXml.KeyInfo.AddClause(x509Data);
            signedXml.ComputeSignature();

            XmlElement potpis = signedXml.GetXml();
            XmlDocument signedInfo = new XmlDocument() { PreserveWhitespace = true };
            signedInfo.AppendChild(signedInfo.ImportNode(potpis["SignedInfo"], true));
            XmlDsigExcC14NTransform c14n = new XmlDsigExcC14NTransform();
            c14n.LoadInput(signedInfo);
            byte[] potpisniPodaci = ((MemoryStream)c14n.GetOutput(typeof(Stream))).ToArray();

            byte[] vrijednost = PomocneFunkcije.SignSHA1withRSA(certifikat, potpisniPodaci);
            if (vrijednost == null)
                throw new CryptographicException(string.Format("Certifikat \"{0}\" nije potpisao zahtjev", certifikat.Subject));
            potpis["SignatureValue"].InnerText = Convert.ToBase64String(vrijednost);
            return poruka.ImportNode(potpis, true);
        }

        /// <summary>
        /// Posts the envelope to CisUrl and returns the answer; a failed connection or an HTTP error
        /// throws.
        /// </summary>
        private XmlDocument Posalji(XmlDocument poruka)
        {
            if (SoapMessageSending != null)
                SoapMessageSending(this, new CentralniInformacijskiSustavEventArgs(poruka));

            HttpWebRequest zahtjev = (HttpWebRequest)WebRequest.Create(CisUrl);
            zahtjev.Method = "POST";
            zahtjev.ContentType = "text/xml; charset=utf-8";
            byte[] podaci = Encoding.UTF8.GetBytes(poruka.OuterXml);
            using (Stream tok = zahtjev.GetRequestStream())
                tok.Write(podaci, 0, podaci.Length);

            XmlDocument odgovor = new XmlDocument() { PreserveWhitespace = true };
            using (WebResponse http = zahtjev.GetResponse())
            using (Stream tok = http.GetResponseStream())
                odgovor.Load(tok);

            if (SoapMessageSent != null)
                SoapMessageSent(this, EventArgs.Empty);
            return odgovor;
        }
    }
}
