/*
 * Reads one XML file and turns it into one of six plain objects, each a request or response for a
 * business premises or an invoice, with or without a SOAP envelope. Process opens the file twice,
 * once as a forward-only XmlReader and once as an XmlDocument whose text GetType searches for a
 * tag name. The root element's name then decides between the enveloped and the bare variant. The
 * same reader, still sitting on the root, then goes to the matching Load method, which walks every
 * remaining node and copies element text and a few attributes into string properties. Anything it
 * cannot classify yields null.
 */
using System;
using System.IO;
using System.Xml;

namespace Valvitor.FiskalizacijaDEV.Explorer.Classes {

    /// <summary>
    /// Holds only static members, so it keeps no per-file state between calls; each call to Process
    /// builds a fresh result object.
    /// </summary>
    public class BusinessClass {
        /// <summary>
        /// Static and writable by any caller, so one value is shared by the whole program; it
        /// starts as an empty string.
        /// </summary>
        public static string CurrentFolder = string.Empty;

        /// <summary>
        /// Returns a RacunZahtjev, RacunZahtjevWithSignature, RacunOdgovor, PoslovniProstorZahtjev,
        /// PoslovniProstorZahtjevWithSignature or PoslovniProstorOdgovor as object, or null when
        /// the type is Unknown, so callers must test the runtime type. A missing file or malformed
        /// XML makes XmlReader.Create or XmlDocument.Load throw, and the exception leaves this
        /// method. Example: a file whose root is soapenv:Envelope and whose text contains
        /// "&lt;tns:RacunZahtjev" is routed to LoadRacunZahtjevWithSignature.
        /// </summary>
        public static object Process(String fileName) {
            string input;
            // Create an XmlReader
            using (XmlReader reader = XmlReader.Create(fileName)) {
                // Advances to the first node, which may be the XML declaration rather than the
                // root; GetType's IsStartElement then moves on to the root element, so reader.Name
                // there is the root's name.
                reader.Read();
                XmlDocument xmlDoc = new XmlDocument();
                // With no resolver the document load does not fetch external DTDs or entities
                // named in the file.
                xmlDoc.XmlResolver = null;
                // A second, independent read of the same file; it gives the whole text for
                // substring tests, while the reader stays in place for field extraction.
                xmlDoc.Load(fileName);
                // InnerXml is the document serialised back to a string, with element prefixes as
                // written, so the "tns:" searches in GetType match the file's own tags.
                input = xmlDoc.InnerXml;

                // Must run before any Load method, because GetType reads reader.Name at the root,
                // and the Load methods then move the reader past it.
                XMLType xmlType = GetType(input, reader);

                // Each Load method reads the reader to the end, so it can be used only once; the
                // using block disposes it after the chosen method returns.
                switch (xmlType) {
                    case XMLType.PoslovniProstorOdgovor:
                        return LoadPoslovniProstorOdgovor(reader);
                    case XMLType.PoslovniProstorZahtjev:
                        return LoadPoslovniProstorZahtjev(reader);
                    case XMLType.PoslovniProstorZahtjevWithSignature:
                        return LoadPoslovniProstorZahtjevWithSignature(reader);
                    case XMLType.RacunOdgovor:
                        return LoadRacunOdgovor(reader);
                    case XMLType.RacunZahtjev:
                        return LoadRacunZahtjev(reader);
                    case XMLType.RacunZahtjevWithSignature:
                        return LoadRacunZahtjevWithSignature(reader);
                    // Unknown and any other value fall out of the switch to the final null return.
                    case XMLType.Unknown:
                        break;
                    default:
                        break;
                }
            }
            return null;
        }

        /// <summary>
        /// Loads an invoice request that has no envelope. Every property starts null and stays null
        /// if its element never appears; this variant reads no attributes, so Id and URI are not
        /// collected.
        /// </summary>
        private static RacunZahtjev LoadRacunZahtjev(XmlReader reader) {

            var zahtjev = new RacunZahtjev();

            // Read returns false at end of document, which ends the loop; nodes that are not start
            // elements, such as text, end tags and whitespace, are passed over by the
            // IsStartElement test.
            while (reader.Read()) {
                // Only detect start elements.
                if (reader.IsStartElement()) {
                    // Get element name and switch on it.
                    switch (reader.Name.ToLower()) {
                        // reader.Name includes the prefix, so only elements written with the
                        // prefix "tns" (in any letter case, after ToLower) match; the same local
                        // name under another prefix falls to default.
                        case "tns:idporuke":
                            // Read moves from the start tag onto its child node, whose Value is
                            // the text. Example: for <tns:IdPoruke>abc</tns:IdPoruke> the reader
                            // lands on the text node and IdPoruke becomes "abc".
                            if (reader.Read()) {
                                zahtjev.IdPoruke = reader.Value;
                            }
                            break;
                        case "tns:datumvrijeme":
                            if (reader.Read()) {
                                zahtjev.DatumVrijeme = reader.Value;
                            }
                            break;
                        case "tns:oib":
                            if (reader.Read()) {
                                zahtjev.Oib = reader.Value;
                            }
                            break;
                        case "tns:usustpdv":
                            if (reader.Read()) {
                                zahtjev.USustPdv = reader.Value;
                            }
                            break;
                        case "tns:datvrijeme":
                            if (reader.Read()) {
                                zahtjev.DatVrijeme = reader.Value;
                            }
                            break;
                        case "tns:oznslijed":
                            if (reader.Read()) {
                                zahtjev.OznSlijed = reader.Value;
                            }
                            break;
                        case "tns:broznrac":
                            if (reader.Read()) {
                                zahtjev.BrOznRac = reader.Value;
                            }
                            break;
                        case "tns:oznpospr":
                            if (reader.Read()) {
                                zahtjev.OznPosPr = reader.Value;
                            }
                            break;
                        case "tns:oznnapur":
                            if (reader.Read()) {
                                zahtjev.OznNapUr = reader.Value;
                            }
                            break;
                        // Each match overwrites the property, so when an element name occurs more
                        // than once, such as several tax rows each with Stopa, Osnovica and Iznos,
                        // only the last occurrence's text is kept.
                        case "tns:stopa":
                            if (reader.Read()) {
                                zahtjev.Stopa = reader.Value;
                            }
                            break;
                        case "tns:osnovica":
                            if (reader.Read()) {
                                zahtjev.Osnovica = reader.Value;
                            }
                            break;
                        case "tns:iznos":
                            if (reader.Read()) {
                                zahtjev.Iznos = reader.Value;
                            }
                            break;
                        case "tns:iznosukupno":
                            if (reader.Read()) {
                                zahtjev.IznosUkupno = reader.Value;
                            }
                            break;
                        case "tns:nacinplac":
                            if (reader.Read()) {
                                zahtjev.NacinPlac = reader.Value;
                            }
                            break;
                        case "tns:oiboper":
                            if (reader.Read()) {
                                zahtjev.OibOper = reader.Value;
                            }
                            break;
                        case "tns:zastkod":
                            if (reader.Read()) {
                                zahtjev.ZastKod = reader.Value;
                            }
                            break;
                        case "tns:nakdost":
                            if (reader.Read()) {
                                zahtjev.NakDost = reader.Value;
                            }
                            break;
                        default:
                            break;
                    }
                }
            }
            return zahtjev;
        }

        /// <summary>
        /// Loads an invoice request wrapped in a SOAP envelope; besides the invoice fields it
        /// collects the signature parts and the Id and URI attributes.
        /// </summary>
        private static RacunZahtjevWithSignature LoadRacunZahtjevWithSignature(XmlReader reader) {

            var zahtjev = new RacunZahtjevWithSignature();

            while (reader.Read()) {
                // Only detect start elements.
                if (reader.IsStartElement()) {
                    // Get element name and switch on it.
                    switch (reader.Name.ToLower()) {
                        case "tns:idporuke":
                            if (reader.Read()) {
                                zahtjev.IdPoruke = reader.Value;
                            }
                            break;
                        case "tns:datumvrijeme":
                            if (reader.Read()) {
                                zahtjev.DatumVrijeme = reader.Value;
                            }
                            break;
                        case "tns:oib":
                            if (reader.Read()) {
                                zahtjev.Oib = reader.Value;
                            }
                            break;
                        case "tns:usustpdv":
                            if (reader.Read()) {
                                zahtjev.USustPdv = reader.Value;
                            }
                            break;
                        case "tns:datvrijeme":
                            if (reader.Read()) {
                                zahtjev.DatVrijeme = reader.Value;
                            }
                            break;
                        case "tns:oznslijed":
                            if (reader.Read()) {
                                zahtjev.OznSlijed = reader.Value;
                            }
                            break;
                        case "tns:broznrac":
                            if (reader.Read()) {
                                zahtjev.BrOznRac = reader.Value;
                            }
                            break;
                        case "tns:oznpospr":
                            if (reader.Read()) {
                                zahtjev.OznPosPr = reader.Value;
                            }
                            break;
                        case "tns:oznnapur":
                            if (reader.Read()) {
                                zahtjev.OznNapUr = reader.Value;
                            }
                            break;
                        case "tns:stopa":
                            if (reader.Read()) {
                                zahtjev.Stopa = reader.Value;
                            }
                            break;
                        case "tns:osnovica":
                            if (reader.Read()) {
                                zahtjev.Osnovica = reader.Value;
                            }
                            break;
                        case "tns:iznos":
                            if (reader.Read()) {
                                zahtjev.Iznos = reader.Value;
                            }
                            break;
                        case "tns:iznosukupno":
                            if (reader.Read()) {
                                zahtjev.IznosUkupno = reader.Value;
                            }
                            break;
                        case "tns:nacinplac":
                            if (reader.Read()) {
                                zahtjev.NacinPlac = reader.Value;
                            }
                            break;
                        case "tns:oiboper":
                            if (reader.Read()) {
                                zahtjev.OibOper = reader.Value;
                            }
                            break;
                        case "tns:zastkod":
                            if (reader.Read()) {
                                zahtjev.ZastKod = reader.Value;
                            }
                            break;
                        case "tns:nakdost":
                            if (reader.Read()) {
                                zahtjev.NakDost = reader.Value;
                            }
                            break;
                        // Signature element names are matched without any prefix, so they are
                        // found only when written unprefixed, for example under a default
                        // namespace declaration.
                        case "digestvalue":
                            if (reader.Read()) {
                                zahtjev.DigestValue = reader.Value;
                            }
                            break;
                        case "signaturevalue":
                            if (reader.Read()) {
                                zahtjev.SignatureValue = reader.Value;
                            }
                            break;
                        case "x509issuername":
                            if (reader.Read()) {
                                zahtjev.X509IssuerName = reader.Value;
                            }
                            break;
                        case "x509serialnumber":
                            if (reader.Read()) {
                                zahtjev.X509SerialNumber = reader.Value;
                            }
                            break;
                        case "x509certificate":
                            if (reader.Read()) {
                                zahtjev.X509Certificate = reader.Value;
                            }
                            break;
                        // Reads an attribute instead of text: the indexer returns the URI
                        // attribute of the Reference start tag, or null when it has none, and the
                        // reader is not moved.
                        case "reference":
                            zahtjev.URI = reader["URI"];
                            break;
                        // The Id attribute is taken while the reader is still on the request's
                        // start tag; the envelope is the root in this variant, so the loop reaches
                        // this nested element.
                        case "tns:racunzahtjev":
                            zahtjev.Id = reader["Id"];
                            break;
                        // Listed but does nothing, exactly like default.
                        case "object":
                            break;
                        default:
                            break;
                    }
                }
            }
            return zahtjev;
        }

        /// <summary>
        /// Loads an invoice response: message id, timestamp and Jir from "tns:" elements, plus
        /// signature parts and the Id and URI attributes.
        /// </summary>
        private static RacunOdgovor LoadRacunOdgovor(XmlReader reader) {

            var odgovor = new RacunOdgovor();

            while (reader.Read()) {
                // Only detect start elements.
                if (reader.IsStartElement()) {
                    // Get element name and switch on it.
                    switch (reader.Name.ToLower()) {
                        case "tns:idporuke":
                            if (reader.Read()) {
                                odgovor.IdPoruke = reader.Value;
                            }
                            break;
                        case "tns:datumvrijeme":
                            if (reader.Read()) {
                                odgovor.DatumVrijeme = reader.Value;
                            }
                            break;
                        // The only field particular to the invoice response; it is read as text,
                        // the same way as the other fields.
                        case "tns:jir":
                            if (reader.Read()) {
                                odgovor.Jir = reader.Value;
                            }
                            break;
                        case "digestvalue":
                            if (reader.Read()) {
                                odgovor.DigestValue = reader.Value;
                            }
                            break;
                        case "signaturevalue":
                            if (reader.Read()) {
                                odgovor.SignatureValue = reader.Value;
                            }
                            break;
                        case "x509issuername":
                            if (reader.Read()) {
                                odgovor.X509IssuerName = reader.Value;
                            }
                            break;
                        case "x509serialnumber":
                            if (reader.Read()) {
                                odgovor.X509SerialNumber = reader.Value;
                            }
                            break;
                        case "x509certificate":
                            if (reader.Read()) {
                                odgovor.X509Certificate = reader.Value;
                            }
                            break;
                        case "reference":
                            odgovor.URI = reader["URI"];
                            break;
                        // Captures the Id attribute of the response element so it can be read next
                        // to the Reference URI.
                        case "tns:racunodgovor":
                            odgovor.Id = reader["Id"];
                            break;
                        case "object":
                            break;
                        default:
                            break;
                    }
                }
            }
            return odgovor;
        }

        /// <summary>
        /// Loads a premises request with no envelope; it collects address and validity fields only,
        /// with no signature parts or attributes.
        /// </summary>
        private static PoslovniProstorZahtjev LoadPoslovniProstorZahtjev(XmlReader reader) {

            var zahtjev = new PoslovniProstorZahtjev();

            while (reader.Read()) {
                // Only detect start elements.
                if (reader.IsStartElement()) {
                    // Get element name and switch on it.
                    switch (reader.Name.ToLower()) {
                        case "tns:idporuke":
                            if (reader.Read()) {
                                zahtjev.IdPoruke = reader.Value;
                            }
                            break;
                        case "tns:datumvrijeme":
                            if (reader.Read()) {
                                zahtjev.DatumVrijeme = reader.Value;
                            }
                            break;
                        case "tns:oib":
                            if (reader.Read()) {
                                zahtjev.Oib = reader.Value;
                            }
                            break;
                        case "tns:oznposlprostora":
                            if (reader.Read()) {
                                zahtjev.OznPoslProstora = reader.Value;
                            }
                            break;
                        case "tns:ulica":
                            if (reader.Read()) {
                                zahtjev.Ulica = reader.Value;
                            }
                            break;
                        case "tns:kucnibroj":
                            if (reader.Read()) {
                                zahtjev.KucniBroj = reader.Value;
                            }
                            break;
                        // Any optional element left out of the file, this one included, leaves its
                        // property null, not an empty string.
                        case "tns:kucnibrojdodatak":
                            if (reader.Read()) {
                                zahtjev.KucniBrojDodatak = reader.Value;
                            }
                            break;
                        case "tns:brojposte":
                            if (reader.Read()) {
                                zahtjev.BrojPoste = reader.Value;
                            }
                            break;
                        case "tns:naselje":
                            if (reader.Read()) {
                                zahtjev.Naselje = reader.Value;
                            }
                            break;
                        case "tns:opcina":
                            if (reader.Read()) {
                                zahtjev.Opcina = reader.Value;
                            }
                            break;
                        case "tns:radnovrijeme":
                            if (reader.Read()) {
                                zahtjev.RadnoVrijeme = reader.Value;
                            }
                            break;
                        case "tns:datumpocetkaprimjene":
                            if (reader.Read()) {
                                zahtjev.DatumPocetkaPrimjene = reader.Value;
                            }
                            break;
                        default:
                            break;
                    }
                }
            }
            return zahtjev;
        }

        /// <summary>
        /// Same field set as LoadPoslovniProstorZahtjev, plus the signature parts and the Id and
        /// URI attributes found inside the envelope.
        /// </summary>
        private static PoslovniProstorZahtjevWithSignature LoadPoslovniProstorZahtjevWithSignature(XmlReader reader) {

            var zahtjev = new PoslovniProstorZahtjevWithSignature();

            while (reader.Read()) {
                // Only detect start elements.
                if (reader.IsStartElement()) {
                    // Get element name and switch on it.
                    switch (reader.Name.ToLower()) {
                        case "tns:idporuke":
                            if (reader.Read()) {
                                zahtjev.IdPoruke = reader.Value;
                            }
                            break;
                        case "tns:datumvrijeme":
                            if (reader.Read()) {
                                zahtjev.DatumVrijeme = reader.Value;
                            }
                            break;
                        case "tns:oib":
                            if (reader.Read()) {
                                zahtjev.Oib = reader.Value;
                            }
                            break;
                        case "tns:oznposlprostora":
                            if (reader.Read()) {
                                zahtjev.OznPoslProstora = reader.Value;
                            }
                            break;
                        case "tns:ulica":
                            if (reader.Read()) {
                                zahtjev.Ulica = reader.Value;
                            }
                            break;
                        case "tns:kucnibroj":
                            if (reader.Read()) {
                                zahtjev.KucniBroj = reader.Value;
                            }
                            break;
                        case "tns:kucnibrojdodatak":
                            if (reader.Read()) {
                                zahtjev.KucniBrojDodatak = reader.Value;
                            }
                            break;
                        case "tns:brojposte":
                            if (reader.Read()) {
                                zahtjev.BrojPoste = reader.Value;
                            }
                            break;
                        case "tns:naselje":
                            if (reader.Read()) {
                                zahtjev.Naselje = reader.Value;
                            }
                            break;
                        case "tns:opcina":
                            if (reader.Read()) {
                                zahtjev.Opcina = reader.Value;
                            }
                            break;
                        case "tns:radnovrijeme":
                            if (reader.Read()) {
                                zahtjev.RadnoVrijeme = reader.Value;
                            }
                            break;
                        case "tns:datumpocetkaprimjene":
                            if (reader.Read()) {
                                zahtjev.DatumPocetkaPrimjene = reader.Value;
                            }
                            break;
                        case "digestvalue":
                            if (reader.Read()) {
                                zahtjev.DigestValue = reader.Value;
                            }
                            break;
                        case "signaturevalue":
                            if (reader.Read()) {
                                zahtjev.SignatureValue = reader.Value;
                            }
                            break;
                        case "x509issuername":
                            if (reader.Read()) {
                                zahtjev.X509IssuerName = reader.Value;
                            }
                            break;
                        case "x509serialnumber":
                            if (reader.Read()) {
                                zahtjev.X509SerialNumber = reader.Value;
                            }
                            break;
                        case "x509certificate":
                            if (reader.Read()) {
                                zahtjev.X509Certificate = reader.Value;
                            }
                            break;
                        case "reference":
                            zahtjev.URI = reader["URI"];
                            break;
                        // Id comes from the request element's attribute; the bare variant skips
                        // this case.
                        case "tns:poslovniprostorzahtjev":
                            zahtjev.Id = reader["Id"];
                            break;
                        case "object":
                            break;
                        default:
                            break;
                    }
                }
            }
            return zahtjev;
        }

        /// <summary>
        /// Loads a premises response: only the message id, the timestamp, the signature parts and
        /// the Id and URI attributes are read.
        /// </summary>
        private static PoslovniProstorOdgovor LoadPoslovniProstorOdgovor(XmlReader reader) {

            var odgovor = new PoslovniProstorOdgovor();

            while (reader.Read()) {
                // Only detect start elements.
                if (reader.IsStartElement()) {
                    // Get element name and switch on it.
                    switch (reader.Name.ToLower()) {
                        case "tns:idporuke":
                            if (reader.Read()) {
                                odgovor.IdPoruke = reader.Value;
                            }
                            break;
                        case "tns:datumvrijeme":
                            if (reader.Read()) {
                                odgovor.DatumVrijeme = reader.Value;
                            }
                            break;
                        case "digestvalue":
                            if (reader.Read()) {
                                odgovor.DigestValue = reader.Value;
                            }
                            break;
                        case "signaturevalue":
                            if (reader.Read()) {
                                odgovor.SignatureValue = reader.Value;
                            }
                            break;
                        case "x509issuername":
                            if (reader.Read()) {
                                odgovor.X509IssuerName = reader.Value;
                            }
                            break;
                        case "x509serialnumber":
                            if (reader.Read()) {
                                odgovor.X509SerialNumber = reader.Value;
                            }
                            break;
                        case "x509certificate":
                            if (reader.Read()) {
                                odgovor.X509Certificate = reader.Value;
                            }
                            break;
                        case "reference":
                            odgovor.URI = reader["URI"];
                            break;
                        case "tns:poslovniprostorodgovor":
                            odgovor.Id = reader["Id"];
                            break;
                        case "object":
                            break;
                        default:
                            break;
                    }
                }
            }
            return odgovor;
        }

        /// <summary>
        /// Chooses the message type by plain, case-sensitive substring tests on the document text,
        /// tried in a fixed order; the first test that matches wins.
        /// </summary>
        private static XMLType GetType(String xmlString, XmlReader reader) {
            // IsStartElement moves past the declaration, comments and whitespace to the first
            // content node, and gives Unknown unless that node is an element.
            if (reader.IsStartElement()) {
                // Matches text through "Odgovo" only, so any tag that starts this way counts; it
                // is tested before the request checks.
                if (xmlString.Contains("<tns:PoslovniProstorOdgovo")) {
                    return XMLType.PoslovniProstorOdgovor;
                } else if (xmlString.Contains("tns:PoslovniProstorZahtjev")) {
                    // The envelope decision uses the exact, case-sensitive root name. Example: a
                    // root of "soapenv:Envelope" gives PoslovniProstorZahtjevWithSignature, while
                    // a root of "tns:PoslovniProstorZahtjev" gives PoslovniProstorZahtjev.
                    return reader.Name == "soapenv:Envelope"
                        ? XMLType.PoslovniProstorZahtjevWithSignature
                        : XMLType.PoslovniProstorZahtjev;
                } else if (xmlString.Contains("<tns:RacunOdgovor")) {
                    return XMLType.RacunOdgovor;
                } else if (xmlString.Contains("<tns:RacunZahtjev")) {
                    return reader.Name == "soapenv:Envelope"
                        ? XMLType.RacunZahtjevWithSignature
                        : XMLType.RacunZahtjev;
                }
            }
            // Reached when the first content node is not an element or when none of the four tag
            // texts appear.
            return XMLType.Unknown;
        }

    }
}
