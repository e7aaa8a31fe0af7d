/*
 * These xUnit tests drive the tray program, its settings form and the request client against a
 * local HTTP server whose replies come from CisServer.Program.Obradi. The Cis fixture is shared by
 * every test in SysTrayTests. It creates a self-signed certificate with openssl, imports it,
 * starts the listener on a background thread and records each request body in LastRequest, which
 * the tests read once a send has returned. The UI tests reach private controls through reflection,
 * and a WinForms timer closes any modal window the code under test opens. Parallel runs are turned
 * off because the tests share the certificate store, the listener and the application's open
 * forms.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Threading;
using System.Windows.Forms;
using System.Xml;
using FiskalizacijaDEVcf.FiskalizacijaDEVcf.CertAPI;
using Valvitor.FiskalizacijaDEV.PopratneFunkcije;
using Valvitor.FiskalizacijaDEV.Schema;
using Valvitor.FiskalizacijaDEV.SysTray;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace SysTray.Tests
{
    /// <summary>
    /// A certificate "FISKAL 1" imported through FiskalizacijaDEVcf, and the CIS stand-in's answers
    /// served on a free port; the last request it got is kept.
    /// </summary>
    public class Cis : IDisposable
    {
        /// <summary>
        /// Used as the valid OIB in every request, and also written into the organisation field of
        /// the certificate subject.
        /// </summary>
        public const string Oib = "12345678901";
        /// <summary>
        /// The GUID gives each fixture its own working directory, so openssl output and saved
        /// configurations from earlier runs cannot interfere.
        /// </summary>
        public readonly string Dir = Path.Combine(Path.GetTempPath(), "systray-" + Guid.NewGuid().ToString("N"));
        public readonly string Url;
        /// <summary>
        /// Written by the server thread and read by tests only after a send has returned, so it
        /// then holds that send's request.
        /// </summary>
        public XmlDocument LastRequest;
        private readonly HttpListener listener = new HttpListener();

        public Cis()
        {
            Directory.CreateDirectory(Dir);
            // The CN "FISKAL 1" is the name the tests later use to look up the certificate.
            Openssl("req -x509 -newkey rsa:2048 -nodes -days 30 -keyout key.pem -out cert.pem -subj \"/C=HR/O=FIRMA D.O.O. HR" + Oib + "/L=ZAGREB/CN=FISKAL 1\"");
            // The PKCS#12 file gets SHA1/3DES protection and a SHA1 MAC, and the import on the
            // next line must return true for the fixture to build at all.
            Openssl("pkcs12 -export -in cert.pem -inkey key.pem -out cert.pfx -passout pass:lozinka -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1");
            Assert.True(PomocneFunkcije.ImportPFXCertificate(Path.Combine(Dir, "cert.pfx"), "lozinka"));

            // The port is taken from FreePort, which lets the OS choose an unused one and then
            // releases it so the listener can bind it.
            Url = string.Format("http://127.0.0.1:{0}/", FreePort());
            listener.Prefixes.Add(Url);
            listener.Start();
            // As a background thread, the server cannot keep the test process alive once the tests
            // finish.
            new Thread(Serve) { IsBackground = true }.Start();
        }

        public static int FreePort()
        {
            // Binding to port 0 makes the OS assign a free port, which is read back from
            // LocalEndpoint before the socket is stopped.
            TcpListener tcp = new TcpListener(IPAddress.Loopback, 0);
            tcp.Start();
            int port = ((IPEndPoint)tcp.LocalEndpoint).Port;
            tcp.Stop();
            return port;
        }

        private void Openssl(string args)
        {
            Process p = Process.Start(new ProcessStartInfo("openssl", args) { WorkingDirectory = Dir, UseShellExecute = false, RedirectStandardError = true });
            // Standard error is read to the end before WaitForExit, so a full redirected pipe
            // cannot leave both processes waiting on each other.
            p.StandardError.ReadToEnd();
            p.WaitForExit();
            // A nonzero openssl exit code fails the fixture, and with it every test that uses it.
            Assert.Equal(0, p.ExitCode);
        }

        private void Serve()
        {
            while (true)
            {
                HttpListenerContext context;
                // Closing the listener in Dispose makes GetContext throw HttpListenerException,
                // and that ends the loop and the thread.
                try { context = listener.GetContext(); }
                catch (HttpListenerException) { return; }
                // PreserveWhitespace keeps the request exactly as sent, so its XML signature can
                // still be checked in later assertions.
                XmlDocument request = new XmlDocument() { PreserveWhitespace = true };
                request.Load(context.Request.InputStream);
                LastRequest = request;
                // The reply is whatever text Obradi builds for the request, sent back encoded as
                // UTF-8.
                byte[] answer = System.Text.Encoding.UTF8.GetBytes(CisServer.Program.Obradi(request));
                context.Response.OutputStream.Write(answer, 0, answer.Length);
                context.Response.Close();
            }
        }

        public void Dispose()
        {
            listener.Close();
            // Removes the imported certificate from the store by its subject name, so the next run
            // starts from the same state.
            PomocneFunkcije.RemovePFXCertificate("FISKAL 1");
        }
    }

    public class SysTrayTests : IClassFixture<Cis>
    {
        private readonly Cis cis;

        public SysTrayTests(Cis cis)
        {
            this.cis = cis;
        }

        private static T Field<T>(object o, string name)
        {
            // Passing a Type reads a static field with a null target, and passing an object reads
            // an instance field. Only non-public fields are searched, so a public field or a wrong
            // name makes GetField return null and the call throw NullReferenceException.
            Type type = o is Type ? (Type)o : o.GetType();
            return (T)type.GetField(name, BindingFlags.NonPublic | BindingFlags.Static | BindingFlags.Instance).GetValue(o is Type ? null : o);
        }

        /// <summary>
        /// Runs the action while a timer hands every modal window that opens to the handler, which
        /// closes it; gives the windows' captions.
        /// </summary>
        private static List<string> WithDialogs(Action action, Action<Form> handler)
        {
            List<string> seen = new List<string>();
            System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer() { Interval = 200 };
            timer.Tick += delegate
            {
                // The list is copied with ToList because the handler closes forms, and closing one
                // changes Application.OpenForms.
                foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Modal && f.Visible).ToList())
                {
                    // The timer is stopped while the handler runs, so a tick cannot fire again for
                    // the same window in the middle of the handling.
                    timer.Stop();
                    seen.Add(f.Text);
                    handler(f);
                    timer.Start();
                }
            };
            timer.Start();
            try { action(); }
            finally { timer.Dispose(); }
            return seen;
        }

        private ConfigurationForm Show(Configuration config, string path)
        {
            ConfigurationForm form = new ConfigurationForm(config, path);
            form.Show();
            // DoEvents processes the messages left by Show, so the form's startup code has run
            // before fields are read.
            Application.DoEvents();
            return form;
        }

        [Fact]
        public void TrayIconMenuOpensSettingsAndExits()
        {
            List<string> menu = null;
            bool visible = false;
            // The Program type is looked up by name through reflection, and its static Main is
            // called directly further down.
            Type program = typeof(ConfigurationForm).Assembly.GetType("Valvitor.FiskalizacijaDEV.SysTray.Program");
            System.Windows.Forms.Timer start = new System.Windows.Forms.Timer() { Interval = 300 };
            string oib = null;
            // The configuration is saved to the base directory first, so the settings form opened
            // from the menu should show this OIB.
            new Configuration() { OIB = Cis.Oib }.Save(AppDomain.CurrentDomain.BaseDirectory);
            start.Tick += delegate
            {
                start.Stop();
                NotifyIcon icon = Field<NotifyIcon>(program, "notifyIcon");
                visible = icon.Visible && icon.Icon != null;
                menu = icon.ContextMenu.MenuItems.Cast<MenuItem>().Select(m => m.Text).ToList();
                icon.ContextMenu.MenuItems[0].PerformClick();
                // The settings form must be visible right after the click, because Single requires
                // exactly one visible ConfigurationForm.
                oib = Field<TextBox>(Application.OpenForms.OfType<ConfigurationForm>().Single(f => f.Visible), "txtOIB").Text;
                icon.ContextMenu.MenuItems[1].PerformClick();
            };
            start.Start();
            try { program.GetMethod("Main").Invoke(null, null); }
            finally { File.Delete(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Configuration.FileName)); }

            Assert.True(visible);
            Assert.Equal(new[] { "Namještanja", "Izlaz" }, menu);
            Assert.Equal(Cis.Oib, oib);
            Assert.Empty(Application.OpenForms.OfType<ConfigurationForm>());
        }

        [Fact]
        public void SnimiSavesAndOdustaniDoesNot()
        {
            string dir = Path.Combine(cis.Dir, "t2");
            Directory.CreateDirectory(dir);
            ConfigurationForm form = Show(new Configuration(), dir);
            // A new Configuration shows the subject of the certificate imported by the fixture,
            // "1" as the premises mark and rbN selected.
            Assert.Equal("FISKAL 1", Field<TextBox>(form, "txtCertificateSubject").Text);
            Assert.Equal("1", Field<TextBox>(form, "txtOznPoslProstora").Text);
            Assert.True(Field<RadioButton>(form, "rbN").Checked);
            Field<TextBox>(form, "txtOIB").Text = Cis.Oib;
            Field<TextBox>(form, "txtUrl").Text = cis.Url;
            Field<Button>(form, "btnSnimi").PerformClick();
            // Snimi sets NeedsRefresh, and the next lines reload the form from disk to check that
            // the values were really saved.
            Assert.True(form.NeedsRefresh);

            form = Show(Configuration.Load(dir), dir);
            Assert.Equal(Cis.Oib, Field<TextBox>(form, "txtOIB").Text);
            Assert.Equal(cis.Url, Field<TextBox>(form, "txtUrl").Text);
            Field<TextBox>(form, "txtOIB").Text = "99999999999";
            // Odustani leaves NeedsRefresh false and writes nothing, so the file still holds
            // Cis.Oib and not 99999999999.
            Field<Button>(form, "btnOdustani").PerformClick();
            Assert.False(form.NeedsRefresh);
            Assert.Equal(Cis.Oib, Configuration.Load(dir).OIB);
        }

        private static ConfigurationForm Filled(ConfigurationForm form, string oib, string url)
        {
            Field<TextBox>(form, "txtOIB").Text = oib;
            Field<TextBox>(form, "txtUlica").Text = "Ilica";
            Field<TextBox>(form, "txtKucniBroj").Text = "1";
            Field<TextBox>(form, "txtBrojPoste").Text = "10000";
            Field<TextBox>(form, "txtNaselje").Text = "Zagreb";
            Field<TextBox>(form, "txtOpcina").Text = "Zagreb";
            Field<TextBox>(form, "txtRadnoVrijeme").Text = "8-16";
            Field<TextBox>(form, "txtOIBProgramera").Text = "98765432109";
            // This date comes back in the request as "02.01.2013", the day.month.year format
            // checked below.
            Field<DateTimePicker>(form, "dtDatumPrimjene").Value = new DateTime(2013, 1, 2);
            Field<TextBox>(form, "txtUrl").Text = url;
            return form;
        }

        [Fact]
        public void PosaljiReportsAnswerErrorsAndTransportFailure()
        {
            ConfigurationForm form = Filled(Show(new Configuration(), cis.Dir), Cis.Oib, cis.Url);
            Button posalji = Field<Button>(form, "btnPosalji");
            // A successful send opens exactly one window, captioned "OK", and the button is
            // enabled again afterwards.
            Assert.Equal(new[] { "OK" }, WithDialogs(posalji.PerformClick, f => f.Close()));
            Assert.True(posalji.Enabled);
            // The pattern accepts a dot or comma decimal separator and exponent notation, so the
            // elapsed-time label passes under any culture.
            Assert.Matches(@"^Vrijeme: [0-9.,E-]+ s$", Field<Label>(form, "lblVrijeme").Text);

            XmlDocument request = cis.LastRequest;
            XmlNamespaceManager ns = new XmlNamespaceManager(request.NameTable);
            ns.AddNamespace("tns", Valvitor.FiskalizacijaDEV.Schema.Cis.Namespace);
            Func<string, string> value = path => request.SelectSingleNode("//tns:PoslovniProstor/" + path, ns).InnerText;
            Assert.Equal(Cis.Oib, value("tns:Oib"));
            Assert.Equal("Ilica", value("tns:AdresniPodatak/tns:Adresa/tns:Ulica"));
            Assert.Equal("02.01.2013", value("tns:DatumPocetkaPrimjene"));
            // SpecNamj must hold the value typed into txtOIBProgramera.
            Assert.Equal("98765432109", value("tns:SpecNamj"));

            Field<TextBox>(form, "txtOIB").Text = "";
            // With an empty OIB, the server's error reply is reported in one window captioned
            // "ops".
            Assert.Equal(new[] { "ops" }, WithDialogs(posalji.PerformClick, f => f.Close()));
            Assert.True(posalji.Enabled);

            // Nothing listens on a port that FreePort has just released, so the connection fails
            // and the form shows its "greška" window.
            Field<TextBox>(form, "txtUrl").Text = string.Format("http://127.0.0.1:{0}/", Cis.FreePort());
            Assert.Equal(new[] { "greška" }, WithDialogs(posalji.PerformClick, f => f.Close()));
            Assert.True(posalji.Enabled);
            form.Close();
        }

        [Fact]
        public void FileButtonsSetChosenPaths()
        {
            ConfigurationForm form = Show(new Configuration(), cis.Dir);
            // Tab index 1 holds the request and response file fields, and the loop builds each
            // control name from "Request" or "Response".
            Field<TabControl>(form, "tabControl1").SelectedIndex = 1;
            foreach (string name in new[] { "Request", "Response" })
            {
                string chosen = Path.Combine(cis.Dir, name + ".xml");
                Assert.Equal(new[] { "Open" }, WithDialogs(Field<Button>(form, "btn" + name + "File").PerformClick, f => ChooseFile(f, chosen)));
                Assert.Equal(chosen, Field<TextBox>(form, "txt" + name + "File").Text);
            }
            form.Close();
        }

        /// <summary>
        /// Types the name into Mono's file dialog and presses its Open button.
        /// </summary>
        private static void ChooseFile(Form dialog, string fileName)
        {
            Func<Control, IEnumerable<Control>> all = null;
            // Flattens the whole control tree depth-first, listing each control before its
            // children.
            all = c => c.Controls.Cast<Control>().SelectMany(x => new[] { x }.Concat(all(x)));
            all(dialog).OfType<ComboBox>().First(c => c.Visible && c.DropDownStyle == ComboBoxStyle.DropDown).Text = fileName;
            // Ampersands are stripped because they mark mnemonic keys in button captions.
            all(dialog).OfType<Button>().First(b => b.Text.Replace("&", "") == "Open").PerformClick();
        }

        private static PoslovniProstorType Prostor(string oib)
        {
            // Carries the same values that Filled types into the form, so the requests built both
            // ways can be compared.
            return new PoslovniProstorType()
            {
                Oib = oib,
                OznPoslProstora = "PP1",
                AdresniPodatak = new AdresniPodatakType() { Item = new AdresaType() { Ulica = "Ilica", KucniBroj = "1", BrojPoste = "10000", Naselje = "Zagreb", Opcina = "Zagreb" } },
                RadnoVrijeme = "8-16",
                SpecNamj = "98765432109",
                DatumPocetkaPrimjene = "02.01.2013"
            };
        }

        [Fact]
        public void SignedRequestVerifiesWithItsCertificate()
        {
            XmlDocument sent = null;
            CentralniInformacijskiSustav sustav = new CentralniInformacijskiSustav() { CisUrl = cis.Url };
            sustav.SoapMessageSending += (s, e) => sent = e.SoapMessage;
            // The lowercase name still finds the certificate imported as "FISKAL 1", and the test
            // expects a reply from the server.
            XmlDocument answer = sustav.PosaljiPoslovniProstor(Prostor(Cis.Oib), "fiskal 1");
            Assert.NotNull(answer);

            XmlDocument request = new XmlDocument() { PreserveWhitespace = true };
            // Reloading with PreserveWhitespace keeps the signed bytes unchanged, so the digest
            // can still match.
            request.LoadXml(sent.OuterXml);
            Assert.Equal("soapenv:Envelope", request.DocumentElement.Name);
            XmlElement zahtjev = (XmlElement)request.GetElementsByTagName("tns:PoslovniProstorZahtjev")[0];
            XmlElement signature = (XmlElement)zahtjev.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)[0];
            SignedXml signedXml = new SignedXml(request);
            signedXml.LoadXml(signature);
            X509Certificate2 certificate = new X509Certificate2(Convert.FromBase64String(signature.GetElementsByTagName("X509Certificate")[0].InnerText));
            Assert.Contains("CN=FISKAL 1", certificate.Subject);
            // Passing true checks only the signature against the embedded certificate and skips
            // chain validation, which a self-signed certificate would not pass.
            Assert.True(signedXml.CheckSignature(certificate, true));
            // The single reference points at the request element by its Id, so every value inside
            // that element is covered by the signature.
            Assert.Equal("#" + zahtjev.GetAttribute("Id"), ((Reference)signedXml.SignedInfo.References[0]).Uri);
            Assert.Equal(SignedXml.XmlDsigExcC14NTransformUrl, signedXml.SignedInfo.CanonicalizationMethod);
            Assert.Equal(SignedXml.XmlDsigRSASHA1Url, signedXml.SignedInfo.SignatureMethod);

            string idPoruke = request.GetElementsByTagName("tns:IdPoruke")[0].InnerText;
            // The server's answer repeats the message id from the request.
            Assert.Equal(idPoruke, answer.GetElementsByTagName("tns:IdPoruke")[0].InnerText);

            request.GetElementsByTagName("tns:Oib")[0].InnerText = "10987654321";
            // Changing Oib inside the signed element breaks the digest, so verification now fails.
            Assert.False(signedXml.CheckSignature(certificate, true));
        }

        [Fact]
        public void ErrorAnswerGivesNullAndMissingCertificateThrows()
        {
            CentralniInformacijskiSustav sustav = new CentralniInformacijskiSustav() { CisUrl = cis.Url };
            // The three-digit OIB gets an error answer from the server, and the method returns
            // null for it.
            Assert.Null(sustav.PosaljiPoslovniProstor(Prostor("123"), "FISKAL 1"));
            Assert.Throws<ArgumentException>(() => sustav.PosaljiPoslovniProstor(Prostor(Cis.Oib), "NEMA GA"));
        }

        [Fact]
        public void EchoReturnsTheText()
        {
            CentralniInformacijskiSustav sustav = new CentralniInformacijskiSustav() { CisUrl = cis.Url };
            // Markup characters and non-ASCII letters must come back unchanged after the trip
            // through XML.
            Assert.Equal("proba <&> čćž", sustav.PosaljiEcho("proba <&> čćž"));
        }

        [Fact]
        public void FormatirajDatumIsDayMonthYear()
        {
            // The time of day is dropped and day and month are zero-padded: 5 November 2012
            // 20:46:10 gives "05.11.2012".
            Assert.Equal("05.11.2012", Razno.FormatirajDatum(new DateTime(2012, 11, 5, 20, 46, 10)));
        }

        [Fact]
        public void ConfigurationIsSavedAndReadBack()
        {
            string dir = Path.Combine(cis.Dir, "config");
            Directory.CreateDirectory(dir);
            // Loading from a directory with no saved file gives a configuration whose OIB is null.
            Assert.Null(Configuration.Load(dir).OIB);
            new Configuration() { OIB = Cis.Oib, Url = cis.Url, OznakaZatvaranja = null, USustavuPDV = "False" }.Save(dir);
            Configuration read = Configuration.Load(dir);
            Assert.Equal(Cis.Oib, read.OIB);
            Assert.Equal(cis.Url, read.Url);
            Assert.Equal("False", read.USustavuPDV);
            // A null value is saved and loaded back as null, not as an empty string.
            Assert.Null(read.OznakaZatvaranja);
        }
    }
}
