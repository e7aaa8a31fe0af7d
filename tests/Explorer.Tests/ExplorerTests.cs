/*
 * Drives the Explorer's main window and dialogs end to end as xUnit tests, along with its XML
 * reader and its OIB check. The Files fixture runs openssl to make a self-signed certificate,
 * imports it, and writes one sample XML per message kind plus one of no known kind; xUnit gives
 * ExplorerTests that fixture once for the whole class. Each window test posts its body through Ui
 * to a single STA thread that owns every form. Tests reach private fields and methods by
 * reflection (Field, Set, Call), answer modal windows from a timer in Dialogs, and wait on loads
 * with Pump. The tests share Settings.Default, the certificate store and that thread, so parallel
 * runs are turned off below.
 */
using System;
using System.Collections;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Configuration;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Security.Cryptography;
using System.Threading;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using FiskalizacijaDEVcf.FiskalizacijaDEVcf.CertAPI;
using FiskalizacijaDEVcf.FiskalizacijaDEVcf.PopratneFunkcije;
using Kjs.AppLife.Update.Controller;
using NPOI.SS.UserModel;
using Valvitor.FiskalizacijaDEV.Explorer;
using Valvitor.FiskalizacijaDEV.Explorer.Classes;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Explorer.Tests
{
    /// <summary>
    /// A file of each kind and one of no known kind, and a certificate "FISKAL 1" (OIB below) in the
    /// user's store, imported through FiskalizacijaDEVcf; its key stays in key.pem for openssl.
    /// </summary>
    public class Files : IDisposable
    {
        /// <summary>
        /// The OIB written after "HR" in the certificate's organisation and into every sample
        /// message; the OIB and ZKI tests compare against it.
        /// </summary>
        public const string Oib = "12345678901";
        /// <summary>
        /// A fresh folder for this fixture: openssl runs in it, and the sample files, keys and
        /// certificates are written there.
        /// </summary>
        public readonly string Dir = Temp();
        private const string Ns = "xmlns:tns=\"http://www.apis-it.hr/fin/2012/types/f73\"";
        /// <summary>
        /// A signature block with fixed placeholder values. The reading test expects them back as
        /// Id "R", URI "#R", DigestValue "DV", SignatureValue "SV" and X509Certificate "XC".
        /// </summary>
        private const string Sig = "<Signature xmlns=\"http://www.w3.org/2000/09/xmldsig#\"><SignedInfo><Reference URI=\"#R\"><DigestValue>DV</DigestValue></Reference></SignedInfo><SignatureValue>SV</SignatureValue><KeyInfo><X509Data><X509Certificate>XC</X509Certificate></X509Data></KeyInfo></Signature>";
        /// <summary>File, kind, IdPoruke; the last one is of no known kind.</summary>
        public static readonly string[][] Kinds =
        {
            new[] { "rz.xml", "RacunZahtjev", "RZ" }, new[] { "rzs.xml", "RacunZahtjevWithSignature", "RZS" },
            new[] { "ro.xml", "RacunOdgovor", "RO" }, new[] { "ppz.xml", "PoslovniProstorZahtjev", "PPZ" },
            new[] { "ppzs.xml", "PoslovniProstorZahtjevWithSignature", "PPZS" }, new[] { "ppo.xml", "PoslovniProstorOdgovor", "PPO" },
            new[] { "other.xml", null, null },
        };

        /// <summary>
        /// Makes a self-signed RSA key and certificate with CN "FISKAL 1", packs both into a
        /// password-protected cert.pfx, imports that into the user's store through the library,
        /// then writes the seven sample files.
        /// </summary>
        public Files()
        {
            Openssl("req -x509 -newkey rsa:2048 -nodes -days 30 -keyout key.pem -out cert.pem -subj \"/C=HR/O=FIRMA D.O.O. HR" + Oib + "/L=ZAGREB/CN=FISKAL 1\"");
            // The PKCS#12 file is protected with SHA1/3DES and a SHA1 MAC, the older algorithms,
            // instead of openssl's own defaults.
            Openssl("pkcs12 -export -in cert.pem -inkey key.pem -out cert.pfx -passout pass:lozinka -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1");
            // If the import fails, the fixture fails, and with it every test in the class.
            Assert.True(PomocneFunkcije.ImportPFXCertificate(Path.Combine(Dir, "cert.pfx"), "lozinka"));
            Write(Dir);
        }

        /// <summary>
        /// Each call gives a new empty folder named by a GUID, so tests that add or delete files
        /// don't disturb the fixture's folder or each other.
        /// </summary>
        public static string Temp() { return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "explorer-" + Guid.NewGuid().ToString("N"))).FullName; }

        private static string El(string name, string value) { return "<tns:" + name + ">" + value + "</tns:" + name + ">"; }

        /// <summary>
        /// Signed requests and answers are written inside a SOAP envelope; plain requests are
        /// written as bare elements.
        /// </summary>
        private static string Env(string body) { return "<soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\"><soapenv:Body>" + body + "</soapenv:Body></soapenv:Envelope>"; }

        /// <summary>
        /// An invoice request with the given IdPoruke. The OIB, the time 19.11.2012T20:46:10, the
        /// number 1/1/1 and the total 125.00 are the inputs the ZKI test signs.
        /// </summary>
        public static string Racun(string id, bool signed)
        {
            string racun = "<tns:RacunZahtjev " + Ns + " Id=\"R\"><tns:Zaglavlje>" + El("IdPoruke", id) + "</tns:Zaglavlje><tns:Racun>" + El("Oib", Oib) + El("DatVrijeme", "19.11.2012T20:46:10")
                + "<tns:BrRac>" + El("BrOznRac", "1") + El("OznPosPr", "1") + El("OznNapUr", "1") + "</tns:BrRac>" + El("IznosUkupno", "125.00") + "</tns:Racun>";
            // Signed: the Sig block goes inside RacunZahtjev, after Racun, and the whole is
            // enveloped. Unsigned: an XML declaration and the bare element.
            return signed ? Env(racun + Sig + "</tns:RacunZahtjev>") : "<?xml version=\"1.0\"?>" + racun + "</tns:RacunZahtjev>";
        }

        /// <summary>Writes the seven files into the folder, which it returns.</summary>
        public static string Write(string dir)
        {
            string pp = "<tns:PoslovniProstor>" + El("Oib", Oib) + El("OznPoslProstora", "POS1") + "</tns:PoslovniProstor>";
            // Same order as Kinds, because the loop below names each text by Kinds[i][0]. The last
            // text, a note element, has none of the known roots.
            string[] texts =
            {
                Racun("RZ", false), Racun("RZS", true),
                Env("<tns:RacunOdgovor " + Ns + ">" + El("IdPoruke", "RO") + El("Jir", "J-1") + Sig + "</tns:RacunOdgovor>"),
                "<tns:PoslovniProstorZahtjev " + Ns + ">" + El("IdPoruke", "PPZ") + pp + "</tns:PoslovniProstorZahtjev>",
                Env("<tns:PoslovniProstorZahtjev " + Ns + " Id=\"P\">" + El("IdPoruke", "PPZS") + pp + Sig + "</tns:PoslovniProstorZahtjev>"),
                Env("<tns:PoslovniProstorOdgovor " + Ns + ">" + El("IdPoruke", "PPO") + "</tns:PoslovniProstorOdgovor>"),
                "<note><to>x</to></note>",
            };
            for (int i = 0; i < texts.Length; i++)
                File.WriteAllText(Path.Combine(dir, Kinds[i][0]), texts[i]);
            return dir;
        }

        public void Openssl(string args)
        {
            // Runs in Dir, so relative names like key.pem resolve there.
            Process p = Process.Start(new ProcessStartInfo("openssl", args) { WorkingDirectory = Dir, UseShellExecute = false, RedirectStandardError = true });
            // Standard error is drained before waiting, so a full pipe cannot stall openssl before
            // it exits.
            p.StandardError.ReadToEnd();
            p.WaitForExit();
            // A non-zero exit fails the calling test, or the fixture when called from the
            // constructor.
            Assert.Equal(0, p.ExitCode);
        }

        public void Dispose()
        {
            // Removes the imported certificate by its name; the files in Dir are left on disk.
            PomocneFunkcije.RemovePFXCertificate("FISKAL 1");
        }
    }

    /// <summary>
    /// xUnit builds one Files for all tests in this class and disposes it after the last test.
    /// </summary>
    public class ExplorerTests : IClassFixture<Files>
    {
        private readonly Files files;
        /// <summary>
        /// The program's Settings.Default, reached by its type name through reflection. Tests set
        /// values on it, and call Reload to read back only what was actually saved.
        /// </summary>
        private static readonly ApplicationSettingsBase Settings = (ApplicationSettingsBase)typeof(frmMain).Assembly
            .GetType("Valvitor.FiskalizacijaDEV.Explorer.Properties.Settings").GetProperty("Default").GetValue(null);

        public ExplorerTests(Files files)
        {
            this.files = files;
        }

        /// <summary>
        /// Finds members of any access, static or instance.
        /// </summary>
        private const BindingFlags Any = BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Static | BindingFlags.Instance;

        /// <summary>
        /// GetField searches only the runtime type for private fields, so a private field of a base
        /// class is not found this way.
        /// </summary>
        private static T Field<T>(object o, string name) { return (T)o.GetType().GetField(name, Any).GetValue(o); }

        private static void Set(object o, string name, object value) { o.GetType().GetField(name, Any).SetValue(o, value); }

        /// <summary>
        /// Given a Type, this calls a static method of it; otherwise it calls an instance method of
        /// o's runtime type. Invoke wraps any throw in TargetInvocationException, which Ui unwraps.
        /// </summary>
        private static object Call(object o, string name, params object[] args)
        {
            return (o as Type ?? o.GetType()).GetMethod(name, Any).Invoke(o is Type ? null : o, args);
        }

        /// <summary>
        /// Actions queued for the UI thread; they run one at a time, in order.
        /// </summary>
        private static readonly BlockingCollection<Action> Work = new BlockingCollection<Action>();

        /// <summary>
        /// One thread with a WinForms context runs every test's windows, as the program's own thread
        /// (Mono's WinForms context posts to the thread that first made one).
        /// </summary>
        static ExplorerTests()
        {
            Thread thread = new Thread(() =>
            {
                // With this context set, code that posts back to the synchronization context
                // returns to this thread.
                SynchronizationContext.SetSynchronizationContext(new WindowsFormsSynchronizationContext());
                // Blocks between items and never ends. The thread is a background thread, so it
                // does not keep the test process alive.
                foreach (Action action in Work.GetConsumingEnumerable()) action();
            }) { IsBackground = true };
            // WinForms dialogs need a single-threaded apartment.
            thread.SetApartmentState(ApartmentState.STA);
            thread.Start();
        }

        /// <summary>
        /// Runs body on the UI thread and blocks the test thread until it has finished.
        /// </summary>
        private static void Ui(Action body)
        {
            Exception error = null;
            using (ManualResetEventSlim done = new ManualResetEventSlim())
            {
                Work.Add(() =>
                {
                    try { body(); }
                    catch (Exception e) { error = e; }
                    // Runs whether or not body threw, so each test starts with no forms open. MDI
                    // children come first and are disposed while their parent still exists.
                    foreach (Form f in Application.OpenForms.Cast<Form>().OrderBy(f => f.IsMdiChild ? 0 : 1).ToList()) f.Dispose();
                    done.Set();
                });
                done.Wait();
            }
            // An exception from Call is unwrapped to its inner exception and rethrown with its
            // original stack, so the test reports the real failure.
            if (error != null) ExceptionDispatchInfo.Capture(error is TargetInvocationException ? error.InnerException : error).Throw();
        }

        /// <summary>
        /// Must run on the UI thread: DoEvents handles that thread's messages between checks of
        /// done. The test fails once 30 seconds pass.
        /// </summary>
        private static void Pump(Func<bool> done)
        {
            DateTime end = DateTime.Now.AddSeconds(30);
            while (!done())
            {
                Assert.True(DateTime.Now < end, "timed out");
                Application.DoEvents();
                Thread.Sleep(10);
            }
        }

        /// <summary>
        /// Runs the action while a timer hands each modal window that opens to the handler; returns
        /// their captions. A failing handler closes its window and fails the test afterwards.
        /// </summary>
        private static List<string> Dialogs(Action action, Action<Form> handler)
        {
            List<Form> seen = new List<Form>();
            Exception error = null;
            // A WinForms timer ticks on the UI thread even while action sits in a modal loop, so
            // the handler runs inside that loop.
            System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer() { Interval = 100 };
            timer.Tick += delegate
            {
                // Only visible modal forms are handled, and each one only once, because it is
                // recorded in seen before the handler runs.
                foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Modal && f.Visible && !seen.Contains(f)).ToList())
                {
                    seen.Add(f);
                    try { handler(f); }
                    catch (Exception e) { error = error ?? e; f.Close(); }
                }
            };
            timer.Start();
            try { action(); }
            finally { timer.Dispose(); }
            if (error != null) ExceptionDispatchInfo.Capture(error).Throw();
            // Captions are in the order the windows were found; for example, the ZKI test gets its
            // form's caption, then the message's caption.
            return seen.Select(f => f.Text).ToList();
        }

        private static IEnumerable<Control> All(Control c)
        {
            // Depth first: each child comes before its own descendants.
            foreach (Control child in c.Controls)
                foreach (Control d in new[] { child }.Concat(All(child))) yield return d;
        }

        /// <summary>Mono's file dialog: the file names typed, the filter chosen, then its button.</summary>
        private static void Choose(Form dialog, string names, int filter, string button)
        {
            // Relies on Mono's dialog layout, where the first ComboBox is the filter list and the
            // second is the file name box.
            List<ComboBox> combos = All(dialog).OfType<ComboBox>().ToList();
            // filter is 1-based and 0 leaves the dialog's filter as it is. For example, 2 selects
            // index 1.
            if (filter > 0) combos[0].SelectedIndex = filter - 1;
            combos[1].Text = names;
            // First throws if no button has that caption.
            All(dialog).OfType<Button>().First(b => b.Text == button).PerformClick();
        }

        /// <summary>
        /// currentFolder is set after Show, so it replaces whatever value the form had when it was
        /// shown. DoEvents lets pending messages run.
        /// </summary>
        private static frmMain Main(string folder = null)
        {
            frmMain main = new frmMain();
            main.Show();
            if (folder != null) Set(main, "currentFolder", folder);
            Application.DoEvents();
            return main;
        }

        /// <summary>
        /// item is the designer field name of a ribbon item.
        /// </summary>
        private static void Click(frmMain main, string item) { Field<BarItem>(main, item).PerformClick(); }

        /// <summary>Starts a load, which shows the progress bar, and waits until the bar is hidden again.</summary>
        private static void Load(frmMain main, Action start)
        {
            // start must begin the load without finishing it, since the bar is checked as visible
            // straight after. Then the UI is pumped until the bar hides.
            BarEditItem progress = Field<BarEditItem>(main, "barProgress");
            start();
            Assert.Equal(BarItemVisibility.Always, progress.Visibility);
            Pump(() => progress.Visibility == BarItemVisibility.Never);
        }

        /// <summary>
        /// Calls the form's private folder loader directly, with no dialog.
        /// </summary>
        private static void LoadFolder(frmMain main, string dir) { Load(main, () => Call(main, "ProcessFolderName", dir)); }

        /// <summary>
        /// The string[] is wrapped in object[] so that Invoke passes it as one argument instead of
        /// taking it as the argument array.
        /// </summary>
        private static void LoadFile(frmMain main, string file) { Load(main, () => Call(main, "ProcessFilesName", new object[] { new[] { file } })); }

        /// <summary>
        /// Reads IdPoruke by reflection, whatever the row's type.
        /// </summary>
        private static string Id(object row) { return (string)row.GetType().GetProperty("IdPoruke").GetValue(row); }

        /// <summary>Each tab's kind and the IdPoruke of its rows, as its grid shows them.</summary>
        private static Dictionary<string, string> Tabs(frmMain main)
        {
            Dictionary<string, string> tabs = new Dictionary<string, string>();
            foreach (FormMDI mdi in main.MdiChildren.Where(f => !f.IsDisposed))
            {
                // The grid's row count must equal the length of its bound list.
                IList rows = (IList)mdi.gridData.DataSource;
                Assert.Equal(rows.Count, mdi.gridData.RowCount);
                // Keyed by the type name of the first row, so an empty grid or two tabs of one
                // kind fail here. Ids are sorted and joined, for example "RZ,RZ2".
                tabs.Add(rows[0].GetType().Name, string.Join(",", rows.Cast<object>().Select(Id).OrderBy(s => s)));
            }
            return tabs;
        }

        /// <summary>
        /// Expects exactly six tabs, each kind mapped to its one IdPoruke, such as RacunZahtjev to
        /// "RZ". other.xml must add no tab.
        /// </summary>
        private static void AssertAllKinds(frmMain main) { Assert.Equal(Files.Kinds.Where(k => k[1] != null).ToDictionary(k => k[1], k => k[2]), Tabs(main)); }

        [Fact]
        public void ClosingSavesPlaceSizeAndFolderForTheNextStart()
        {
            Ui(() =>
            {
                frmMain main = Main();
                main.Location = new Point(37, 41);
                main.Size = new Size(700, 500);
                Set(main, "currentFolder", files.Dir);
                main.Close();
                // Reload drops in-memory values, so the second window sees place, size and folder
                // only if closing saved them.
                Settings.Reload();

                main = Main();
                Assert.Equal(new Point(37, 41), main.Location);
                Assert.Equal(new Size(700, 500), main.Size);
                Assert.Equal(files.Dir, Field<string>(main, "currentFolder"));
            });
        }

        [Fact]
        public void OpenFilesGivesATabPerKindWithoutTheUnknownFile()
        {
            Ui(() =>
            {
                frmMain main = Main(files.Dir);
                // Every name is quoted and the names are space separated, as typed into the file
                // box. The names carry no folder, so the test relies on the dialog starting in
                // files.Dir.
                string names = string.Join(" ", Files.Kinds.Select(k => "\"" + k[0] + "\""));
                // The load starts when the dialog closes, and Load checks the progress bar right
                // after Dialogs returns.
                Load(main, () => Dialogs(() => Click(main, "barOpenFile"), f => Choose(f, names, 0, "Open")));
                AssertAllKinds(main);
                Assert.Equal(files.Dir, Field<string>(main, "currentFolder"));
                // Opening files sets isOpenedFile; opening a folder clears it, as checked below.
                Assert.True(Field<bool>(main, "isOpenedFile"));
            });
        }

        [Fact]
        public void OpenFolderReadsEveryXmlOfTheFolder()
        {
            Ui(() =>
            {
                frmMain main = Main(files.Dir);
                // OK accepts the folder the dialog already shows, which is files.Dir here.
                Load(main, () => Dialogs(() => Click(main, "barOpenFolder"), f => All(f).OfType<Button>().First(b => b.Text == "OK").PerformClick()));
                AssertAllKinds(main);
                Assert.False(Field<bool>(main, "isOpenedFile"));
            });
        }

        [Fact]
        public void RefreshReadsTheFolderAgainOrTheSameFiles()
        {
            Ui(() =>
            {
                // A folder of its own, since this test adds and deletes files.
                string dir = Files.Write(Files.Temp());
                frmMain main = Main(dir);
                Load(main, () => Click(main, "barRefresh"));
                AssertAllKinds(main);

                File.WriteAllText(Path.Combine(dir, "rz2.xml"), Files.Racun("RZ2", false));
                File.Delete(Path.Combine(dir, "ppo.xml"));
                Load(main, () => Click(main, "barRefresh"));
                // The added rz2.xml appears on the next refresh, and the deleted ppo.xml takes its
                // whole tab away.
                Assert.Equal("RZ,RZ2", Tabs(main)["RacunZahtjev"]);
                Assert.False(Tabs(main).ContainsKey("PoslovniProstorOdgovor"));

                // With isOpenedFile set, a refresh reads only currentFileNames, so only the
                // RacunZahtjev tab remains.
                Set(main, "isOpenedFile", true);
                Set(main, "currentFileNames", new[] { Path.Combine(dir, "rz.xml") });
                Load(main, () => Click(main, "barRefresh"));
                Assert.Equal(new[] { "RacunZahtjev" }, Tabs(main).Keys);

                // A refresh while a load still runs is read once that load ends.
                Set(main, "isOpenedFile", false);
                // rz3.xml is written between the two clicks. RZ3 must show even if the first read
                // missed it, because the second refresh runs after the first ends.
                Load(main, () => { Click(main, "barRefresh"); File.WriteAllText(Path.Combine(dir, "rz3.xml"), Files.Racun("RZ3", false)); Click(main, "barRefresh"); });
                Assert.Equal("RZ,RZ2,RZ3", Tabs(main)["RacunZahtjev"]);
            });
        }

        [Fact]
        public void ARowOpensTheDialogOfItsKindThatEscapeCloses()
        {
            Ui(() =>
            {
                frmMain main = Main();
                LoadFolder(main, files.Dir);
                foreach (FormMDI mdi in main.MdiChildren)
                {
                    // Focuses the first row, which GetCurrentSelectedObject then returns.
                    mdi.gridData.FocusRow(0);
                    object row = mdi.GetCurrentSelectedObject();
                    // Calls the grid's double-click handler directly instead of simulating a
                    // click.
                    List<string> seen = Dialogs(() => Call(mdi, "gridData_RowDoubleClick", mdi.gridData, EventArgs.Empty), f =>
                    {
                        // The dialog's type is named "frmView" plus the row's kind, for example
                        // frmViewRacunZahtjev.
                        Assert.Equal("frmView" + row.GetType().Name, f.GetType().Name);
                        Assert.Equal(Id(row), Field<TextEdit>(f, "txtIdPoruke").Text);
                        // OnKeyDown is protected, so it is called by reflection.
                        Call(f, "OnKeyDown", new KeyEventArgs(Keys.Escape));
                    });
                    // A PoslovniProstorOdgovor row opens no window; every other kind opens exactly
                    // one.
                    Assert.Equal(row is PoslovniProstorOdgovor ? 0 : 1, seen.Count);
                }
            });
        }

        [Fact]
        public void ExportsWriteTheActiveGridsRows()
        {
            Ui(() =>
            {
                string dir = Files.Temp();
                frmMain main = Main();
                LoadFile(main, Path.Combine(files.Dir, "rz.xml"));
                // Each entry is the ribbon item, the 1-based filter index and the file name; a.xls
                // uses the second filter. A full path is typed.
                string[][] exports = { new[] { "btnExportExcel", "1", "a.xlsx" }, new[] { "btnExportExcel", "2", "a.xls" }, new[] { "btnExportPDF", "1", "a.pdf" }, new[] { "btnExportWord", "2", "a.rtf" } };
                foreach (string[] e in exports)
                    Dialogs(() => Click(main, e[0]), f => Choose(f, Path.Combine(dir, e[2]), int.Parse(e[1]), "Save"));

                foreach (string book in new[] { "a.xlsx", "a.xls" })
                    using (IWorkbook workbook = WorkbookFactory.Create(Path.Combine(dir, book)))
                        Assert.Equal("RZ", workbook.GetSheetAt(0).GetRow(1).GetCell(0).StringCellValue);
                // A PDF file begins with the bytes "%PDF".
                Assert.StartsWith("%PDF", File.ReadAllText(Path.Combine(dir, "a.pdf")));
                Assert.Contains("RZ", File.ReadAllText(Path.Combine(dir, "a.rtf")));
            });
        }

        [Fact]
        public void PrintPreviewShowsTheActiveGrid()
        {
            Ui(() =>
            {
                frmMain main = Main();
                LoadFile(main, Path.Combine(files.Dir, "rz.xml"));
                List<string> seen = Dialogs(() => Click(main, "btnPrintReview"), f =>
                {
                    // One invoice fits on one page.
                    Assert.Equal(1, ((frmPrint)f).printControl1.PageCount);
                    Assert.Equal("RZ", ((frmPrint)f).printControl1.PrintingSystem.Document.Rows[0][0]);
                    f.Close();
                });
                Assert.Single(seen);
            });
        }

        [Fact]
        public void ZkiIsOpensslsForTheCertificatesOibAndAnotherOibGetsAMessage()
        {
            // The invoice's values as one string: the OIB, the time with a space, BrOznRac,
            // OznPosPr and OznNapUr ("111"), then the total.
            File.WriteAllText(Path.Combine(files.Dir, "zki.txt"), Files.Oib + "19.11.2012 20:46:10" + "111125.00");
            // Signs that string with SHA1 and the certificate's private key.
            files.Openssl("dgst -sha1 -sign key.pem -out zki.sig zki.txt");
            // The expected ZKI is the lowercase hex MD5 of the signature bytes, 32 characters.
            string expected = string.Concat(MD5.Create().ComputeHash(File.ReadAllBytes(Path.Combine(files.Dir, "zki.sig"))).Select(b => b.ToString("x2")));
            // Set before the window opens, and it names the imported certificate.
            Settings["CertificateSubject"] = "FISKAL 1";
            Ui(() =>
            {
                frmMain main = Main();
                LoadFile(main, Path.Combine(files.Dir, "rzs.xml"));
                string zki = null, after = null;
                List<string> seen = Dialogs(() => Click(main, "barZki"), f =>
                {
                    // Any window other than the calculator, such as the message the other OIB
                    // brings up, is closed at once.
                    if (!(f is frmCalculateZki)) { f.Close(); return; }
                    Assert.Equal(Files.Oib, Field<TextEdit>(f, "txtOib").Text);
                    Field<SimpleButton>(f, "btnCalculate").PerformClick();
                    zki = Field<TextEdit>(f, "txtZki").Text;
                    Field<TextEdit>(f, "txtOib").Text = "99999999999";
                    // Queued with BeginInvoke so this tick ends first; a later tick then closes
                    // the message window that the second calculation opens.
                    f.BeginInvoke((Action)(() => { Field<SimpleButton>(f, "btnCalculate").PerformClick(); after = Field<TextEdit>(f, "txtZki").Text; f.Close(); }));
                });
                Assert.Equal(expected, zki);
                Assert.Equal(new[] { "Izračun ZKI", "ZKI" }, seen);
                // After the message, the ZKI box is left empty.
                Assert.Equal("", after);
            });
        }

        [Fact]
        public void EchoComesBackFromTheCis()
        {
            // Binding port 0 makes the system pick a free port; the listener is stopped so the
            // server below can take that port.
            TcpListener tcp = new TcpListener(IPAddress.Loopback, 0);
            tcp.Start();
            int port = ((IPEndPoint)tcp.LocalEndpoint).Port;
            tcp.Stop();
            new Thread(() => CisServer.Program.Main(new[] { port.ToString() })) { IsBackground = true }.Start();
            // Points the program at that local server.
            Settings["CisUrl"] = "http://127.0.0.1:" + port + "/";
            Ui(() =>
            {
                string answer = null;
                Dialogs(() => Click(Main(), "barEcho"), f =>
                {
                    // Non-ASCII letters and angle brackets must come back unchanged.
                    Field<TextEdit>(f, "txtPoruka").Text = "halo <čćž>";
                    // Waits until the server accepts connections before sending.
                    Pump(() => { try { new TcpClient("127.0.0.1", port).Close(); return true; } catch (SocketException) { return false; } });
                    Field<SimpleButton>(f, "btnSend").PerformClick();
                    // Read straight after the click, so the reply must already be shown when the
                    // click returns.
                    answer = Field<TextEdit>(f, "txtOdgovor").Text;
                    f.Close();
                });
                Assert.Equal("halo <čćž>", answer);
            });
        }

        [Fact]
        public void SettingsOkSavesAndRefreshesEveryGridAndCancelKeepsThem()
        {
            Ui(() =>
            {
                frmMain main = Main();
                LoadFolder(main, files.Dir);
                FormMDI mdi = main.MdiChildren.Cast<FormMDI>().First(m => ((IList)m.gridData.DataSource)[0] is RacunZahtjev);
                ((IList)mdi.gridData.DataSource).Add(new RacunZahtjev() { IdPoruke = "NEW" });
                Assert.Equal(1, mdi.gridData.RowCount);

                Dialogs(() => Click(main, "barSettings"), f =>
                {
                    Field<TextEdit>(f, "txtCisUrl").Text = "http://127.0.0.1:1/ok";
                    Field<SimpleButton>(f, "btnOK").PerformClick();
                });
                // OK refreshed the grids, so the added object now shows.
                Assert.Equal(2, mdi.gridData.RowCount);
                Dialogs(() => Click(main, "barSettings"), f =>
                {
                    Field<TextEdit>(f, "txtCisUrl").Text = "http://127.0.0.1:1/cancel";
                    Field<SimpleButton>(f, "btnCancel").PerformClick();
                });
                Settings.Reload();
                // The saved value is the one from OK; Cancel saved nothing.
                Assert.Equal("http://127.0.0.1:1/ok", Settings["CisUrl"]);
            });
        }

        [Fact]
        public void AboutShowsTheProgramsNameAndVersion()
        {
            Ui(() =>
            {
                string text = null;
                // All label texts joined, so the name and the version may sit in different labels.
                Dialogs(() => Click(Main(), "barAbout"), f => { text = string.Join(" ", All(f).OfType<LabelControl>().Select(l => l.Text)); f.Close(); });
                Assert.Contains(typeof(frmMain).Assembly.GetName().Name, text);
                Assert.Contains(typeof(frmMain).Assembly.GetName().Version.ToString(), text);
            });
        }

        [Fact]
        public void LinksHandTheirAddressesToTheBrowser()
        {
            string dir = Files.Temp(), log = Path.Combine(dir, "log");
            // A fake xdg-open, first on PATH, appends each argument it gets to the log. The test
            // relies on opening a link running xdg-open from PATH.
            File.WriteAllText(Path.Combine(dir, "xdg-open"), "#!/bin/sh\necho \"$1\" >> " + log + "\n");
            Process.Start("chmod", "+x " + Path.Combine(dir, "xdg-open")).WaitForExit();
            string path = Environment.GetEnvironmentVariable("PATH");
            Environment.SetEnvironmentVariable("PATH", dir + ":" + path);
            try
            {
                Ui(() =>
                {
                    frmMain main = Main();
                    // OnClick is protected, so it is called by reflection.
                    Call(Field<HyperLinkEdit>(main, "hleShowAd"), "OnClick", EventArgs.Empty);
                    Pump(() => File.Exists(log));
                    Click(main, "barSendFeedback");
                    // The log must hold both addresses, first the ad link's, then the feedback
                    // item's.
                    Pump(() => File.ReadAllLines(log).Length == 2);
                });
            }
            finally { Environment.SetEnvironmentVariable("PATH", path); }
            Assert.Equal(new[] { "http://www.project.example", "https://www.feedback.example/Explorer/Feedback.aspx" }, File.ReadAllLines(log));
        }

        [Fact]
        public void AFoundUpdateDisablesTheRibbonAndItsStartDetachesTheMdiManager()
        {
            string dir = Files.Temp();
            // A version above the program's, so the check finds an update.
            File.WriteAllText(Path.Combine(dir, "version.txt"), "99.0.0.0\n");
            // The test relies on the update controller reading its update location from this
            // variable.
            Environment.SetEnvironmentVariable("APPLIFE_UPDATE_LOCATION", dir);
            try
            {
                Ui(() =>
                {
                    frmMain main = Main();
                    UpdateController controller = Field<UpdateController>(main, "updateController1");
                    Control ribbon = Field<Control>(main, "mainRibbon");
                    controller.CheckForUpdateAsync();
                    // Finding an update disables the ribbon, asynchronously, so the UI is pumped
                    // until that happens.
                    Pump(() => !ribbon.Enabled);

                    // Kept, because the form's field is expected to be cleared.
                    object manager = Field<object>(main, "xtraTabbedMdiManager1");
                    ((Delegate)typeof(UpdateController).GetField("UpdateStarting", Any).GetValue(controller))
                        .DynamicInvoke(controller, new UpdateStartingEventArgs());
                    Assert.Null(Field<object>(main, "xtraTabbedMdiManager1"));
                    // With MdiParent set to null, the stub manager removes its tab strip and stops
                    // following the window.
                    Assert.Null(manager.GetType().GetProperty("MdiParent").GetValue(manager));
                });
            }
            finally { Environment.SetEnvironmentVariable("APPLIFE_UPDATE_LOCATION", null); }
        }

        [Fact]
        public void ProgramStartsTheWindowThatExitEnds()
        {
            Ui(() =>
            {
                string shown = null;
                // Ticks inside Program.Main's message loop, since that loop runs on this same
                // thread.
                System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer() { Interval = 300 };
                timer.Tick += delegate
                {
                    timer.Stop();
                    // Exactly one main window must be open.
                    frmMain main = Application.OpenForms.OfType<frmMain>().Single();
                    shown = main.Visible ? main.Text : null;
                    Click(main, "barEnd");
                };
                timer.Start();
                // Program.Main is found by name and called as a static method; it returns once
                // barEnd has closed the window.
                Call(typeof(frmMain).Assembly.GetType("Valvitor.FiskalizacijaDEV.Explorer.Program"), "Main");
                Assert.NotNull(shown);
                Assert.Empty(Application.OpenForms.OfType<frmMain>());
            });
        }

        [Fact]
        public void BusinessClass_ReadsEachKindAndNoUnknownFile()
        {
            foreach (string[] kind in Files.Kinds)
            {
                // Runs without Ui, since only file reading is tested. Process returns null for
                // other.xml, and the class name of every other result must equal its kind.
                object read = BusinessClass.Process(Path.Combine(files.Dir, kind[0]));
                Assert.Equal(kind[1], read == null ? null : read.GetType().Name);
                if (read != null) Assert.Equal(kind[2], Id(read));
            }
            RacunZahtjevWithSignature signed = (RacunZahtjevWithSignature)BusinessClass.Process(Path.Combine(files.Dir, "rzs.xml"));
            Assert.Equal(new[] { "R", "#R", "DV", "SV", "XC", Files.Oib, "125.00" }, new[] { signed.Id, signed.URI, signed.DigestValue, signed.SignatureValue, signed.X509Certificate, signed.Oib, signed.IznosUkupno });
            Assert.Equal("J-1", ((RacunOdgovor)BusinessClass.Process(Path.Combine(files.Dir, "ro.xml"))).Jir);
        }

        [Fact]
        public void CheckOib_AcceptsOnlyTheCertificatesOib()
        {
            // HelperClass is reached by name, and its static Certifikat field is set directly.
            Type helper = typeof(frmMain).Assembly.GetType("Valvitor.FiskalizacijaDEV.Explorer.AppSys.Classes.HelperClass");
            FieldInfo certifikat = helper.GetField("Certifikat", Any);
            certifikat.SetValue(null, Potpisivanje.DohvatiCertifikat("FISKAL 1"));
            Assert.True((bool)Call(helper, "CheckOib", Files.Oib));
            Assert.False((bool)Call(helper, "CheckOib", "99999999999"));
            // Ten digits taken from the OIB are rejected, so a part of the OIB does not count as a
            // match.
            Assert.False((bool)Call(helper, "CheckOib", Files.Oib.Substring(1)));
            // A comma in the organisation quotes its value in the name.
            files.Openssl("req -x509 -newkey rsa:2048 -nodes -days 30 -keyout comma.key -out comma.pem -subj \"/C=HR/O=FIRMA, D.O.O. HR" + Files.Oib + "/CN=FISKAL 1\"");
            // Loaded from the PEM alone, without its key, which is enough for reading the OIB.
            certifikat.SetValue(null, new System.Security.Cryptography.X509Certificates.X509Certificate2(Path.Combine(files.Dir, "comma.pem")));
            Assert.True((bool)Call(helper, "CheckOib", Files.Oib));
            // With no certificate, the OIB read is empty, and an empty OIB is rejected.
            certifikat.SetValue(null, null);
            Assert.Equal("", Call(helper, "DohvatiOibIzCertifikata"));
            Assert.False((bool)Call(helper, "CheckOib", ""));
        }

        [Fact]
        public void ZkiWithoutASelectedInvoiceOpensEmpty()
        {
            Ui(() =>
            {
                FormMDI mdi = new FormMDI();
                // An empty list, so no row is focused.
                mdi.LoadDataSource(new List<RacunZahtjev>());
                Assert.Null(mdi.GetCurrentSelectedObject());
                // A calculator given null opens with an empty OIB box.
                using (frmCalculateZki calculator = new frmCalculateZki(mdi.GetCurrentSelectedObject()))
                    Assert.Equal("", Field<TextEdit>(calculator, "txtOib").Text);
            });
        }
    }
}
