/*
 * Runs the web page as its own process and drives it over HTTP as a browser drives the form, then
 * checks the printer commands that reach per-printer files in a temp folder and the alerts the
 * page returns. One Site instance serves every test in PageTests: it starts the host on a free
 * loopback port, waits for the first page, keeps its hidden fields and sends them back with each
 * post. Dispose stops the host and removes the folder. Because xUnit builds PageTests anew for
 * each test case, its constructor empties both printer files first, so each file holds only what
 * that test's post wrote.
 */
using System;
using System.Collections.Specialized;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using Xunit;

namespace ASP.NET_SampleCode.Tests
{
    /// <summary>
    /// The page as its README starts it, on a free loopback port with a printer folder of its own,
    /// posted to as a browser posts the form.
    /// </summary>
    public sealed class Site : IDisposable
    {
        /// <summary>
        /// A fresh, randomly named temp folder per Site, passed to the host as GTSPL_PRINTERS; a
        /// file in it counts as an installed printer of that name.
        /// </summary>
        public readonly string Printers = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
        /// <summary>
        /// Four directories above the test assembly's base directory; the start script and the src
        /// files that Job reads are both found from here.
        /// </summary>
        public static readonly string Root = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."));
        private readonly Process host;
        private readonly string url;
        /// <summary>
        /// Name to value of every hidden input on the first page; each post sends them back as the
        /// browser's form would.
        /// </summary>
        private readonly NameValueCollection hidden = new NameValueCollection();

        public Site()
        {
            Directory.CreateDirectory(Printers);
            // Port 0 makes the OS pick a free port; the listener is stopped at once so the host
            // can bind that port.
            TcpListener free = new TcpListener(IPAddress.Loopback, 0);
            free.Start();
            int port = ((IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            // The script path is quoted so a Root with spaces stays one argument; UseShellExecute
            // must be false for EnvironmentVariables to apply.
            ProcessStartInfo start = new ProcessStartInfo("bash", "\"" + Path.Combine(Root, "start") + "\"") { UseShellExecute = false };
            start.EnvironmentVariables["PORT"] = port.ToString();
            start.EnvironmentVariables["GTSPL_PRINTERS"] = Printers;
            host = Process.Start(start);
            url = "http://127.0.0.1:" + port + "/_default.aspx";
            string page = null;
            // Each WebException before the 300th try sleeps 500 ms, about 150 s in all; the
            // failure at tries == 300 fails the filter and escapes, failing the fixture.
            for (int tries = 0; page == null; tries++)
            {
                try { page = new WebClient().DownloadString(url); }
                catch (WebException) when (tries < 300) { Thread.Sleep(500); }
            }
            // The pattern only matches attributes in the order type, name, id, value; hidden
            // inputs written another way are not collected.
            foreach (Match field in Regex.Matches(page, "<input type=\"hidden\" name=\"([^\"]+)\" id=\"[^\"]*\" value=\"([^\"]*)\""))
                hidden[field.Groups[1].Value] = field.Groups[2].Value;
        }

        /// <summary>Clicks the button with the printer name typed in; returns the page that comes back.</summary>
        public string Post(string button, string printerName)
        {
            // A submit button's name is posted only when it is clicked, so adding it with any
            // value selects that button's handler; the hidden fields are copied first.
            NameValueCollection form = new NameValueCollection(hidden) { { "printeNameTxt", printerName }, { button, "x" } };
            return Encoding.UTF8.GetString(new WebClient().UploadValues(url, form));
        }

        public void Dispose()
        {
            // kill sends the default signal to the host process by id; the folder is deleted only
            // after both waits return.
            Process.Start("kill", host.Id.ToString()).WaitForExit();
            host.WaitForExit();
            Directory.Delete(Printers, true);
        }
    }

    public class PageTests : IClassFixture<Site>
    {
        private readonly Site site;
        private string Printer(string name) { return Path.Combine(site.Printers, name); }
        /// <summary>
        /// Code page 28591 maps each byte to one char, so binary DOWNLOAD data compares byte for
        /// byte with Job, which decodes the same way.
        /// </summary>
        private string Sent(string name) { return File.ReadAllText(Printer(name), Encoding.GetEncoding(28591)); }

        public PageTests(Site site)
        {
            this.site = site;
            // Overwriting with "" empties any job an earlier test left, and makes both printers
            // exist so that opening them succeeds.
            File.WriteAllText(Printer("Label Printer"), "");
            File.WriteAllText(Printer("USB"), "");
        }

        /// <summary>A job's lines joined by "|", "@name" for the DOWNLOAD of that file from the site, and a
        /// line "BITMAP x,y," for a bitmap drawn there.</summary>
        private static string Job(string lines)
        {
            // Anchored at both ends, so the file must hold exactly these lines; for example
            // "CLS|PRINT 1,1" gives ^CLS\r\nPRINT\ 1,1\r\n$.
            return "^" + string.Concat(lines.Split('|').Select(line =>
            {
                if (line.StartsWith("@"))
                {
                    // Builds the DOWNLOAD header with the byte count, followed by the raw bytes of
                    // src/name, matching the header, data and CRLF that downloadpcx writes.
                    byte[] data = File.ReadAllBytes(Path.Combine(Site.Root, "src", line.Substring(1)));
                    line = "DOWNLOAD \"" + line.Substring(1) + "\"," + data.Length + "," + Encoding.GetEncoding(28591).GetString(data);
                }
                // For BITMAP only the header is checked: width bytes, height and mode 0, then any
                // bytes lazily up to CRLF, since the drawn pixels depend on the fonts present.
                return Regex.Escape(line) + (line.StartsWith("BITMAP") ? @"\d+,\d+,0,[\s\S]*?" : "") + @"\r\n";
            })) + "$";
        }

        [Theory]
        [InlineData("setPrinter_dr", "Label Printer", "SIZE 54 mm, 30 mm|SPEED 2|DENSITY 3|GAP 3 mm, 0 mm|DIRECTION 1")]
        [InlineData("printBarcode_dr", "Label Printer", "CLS|BARCODE 30,30,\"128\",100,1,0,2,2,\"barcode1234567\"|PRINT 1,1")]
        [InlineData("printFont_dr", "Label Printer", "CLS|TEXT 50,10,\"3\",0,1,1,\"Print Font by Asp.net\"|PRINT 1,1")]
        [InlineData("printPCX_dr", "Label Printer", "CLS|@UL.PCX|PUTPCX 50,10,\"UL.PCX\"|PRINT 1,1")]
        [InlineData("printBMP_dr", "Label Printer", "CLS|@CIRCLE.BMP|PUTBMP 150,30,\"CIRCLE.BMP\"|PRINT 1,1")]
        [InlineData("printWindowsFont_dr", "Label Printer", "CLS|@impact.ttf|BITMAP 50,20,|PRINT 1,1")]
        [InlineData("setPrinter_u", "USB", "SIZE 54 mm, 30 mm|SPEED 2|DENSITY 3|GAP 3 mm, 0 mm|DIRECTION 1")]
        [InlineData("printBarcode_u", "USB", "CLS|BARCODE 30,30,\"128\",100,1,0,2,2,\"barcode1234567usb\"|PRINT 1,1")]
        [InlineData("printFont_u", "USB", "CLS|TEXT 50,10,\"3\",0,1,1,\"Print Font usb Asp\"|PRINT 1,1")]
        [InlineData("printPCX_u", "USB", "CLS|@UL.PCX|PUTPCX 50,10,\"UL.PCX\"|PRINT 1,1")]
        [InlineData("printBMP_u", "USB", "CLS|@CIRCLE.BMP|PUTBMP 150,30,\"CIRCLE.BMP\"|PRINT 1,1")]
        [InlineData("printWindowsFont_u", "USB", "CLS|@impact.ttf|BITMAP 10,100,|PRINT 1,1")]
        public void EachJobButtonSendsItsJobWhenThePortCloses(string button, string printer, string lines)
        {
            // The text box always holds "Label Printer", yet the _u rows expect their job in the
            // "USB" file, so those buttons are asserted to ignore the typed name.
            Assert.DoesNotContain("alert(", site.Post(button, "Label Printer"));
            Assert.Matches(Job(lines), Sent(printer));
        }

        [Theory]
        [InlineData("getdllversion_dr")]
        [InlineData("getdllversion_u")]
        public void GetDllVersionAlertsTheSdkVersion(string button)
        {
            // The expected alert is the version of the GTSPL_SDK assembly these tests are built
            // against, inside double quotes.
            Assert.Contains("alert(\"" + typeof(GTSPL_SDK.Driver).Assembly.GetName().Version + "\")", site.Post(button, ""));
        }

        [Theory]
        [InlineData(0x04, "alert('Out of paper')")]
        [InlineData(0x0B, "alert('Out of ribbon, paper jam and head opened')")]
        [InlineData(0x40, null)]
        public void GetPrinterStatusAlertsOnlyListedCodes(byte code, string alert)
        {
            // The first byte of USB.status is the status the page reads; 0x40 must raise no alert
            // at all.
            File.WriteAllBytes(Printer("USB.status"), new[] { code });
            string page = site.Post("getPrinterStatus", "");
            if (alert == null) Assert.DoesNotContain("alert(", page);
            else Assert.Contains(alert, page);
        }

        [Theory]
        [InlineData("", "printBarcode_dr", "alert(\"The Printer Name is empty!\")")]
        [InlineData("No Such Printer", "printBarcode_dr", "alert('Failed to open port!')")]
        [InlineData("Label Printer", "printBarcode_u", "alert(\"Failed to open port!\")")]
        public void AFailedOpenAlertsAndSendsNothing(string name, string button, string alert)
        {
            // Without its file the USB port cannot open; the test then checks that Label Printer
            // stayed empty and no USB file was created.
            File.Delete(Printer("USB"));
            Assert.Contains(alert, site.Post(button, name));
            Assert.Equal("", Sent("Label Printer"));
            Assert.False(File.Exists(Printer("USB")));
        }
    }
}
