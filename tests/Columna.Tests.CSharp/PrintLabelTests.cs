/*
 * Prints asset labels through the late-bound Columna.PrintLabel object and checks the PDFs that
 * cups-pdf writes. Each test instance points COLUMNA_PROFILES at a new temporary folder, then
 * creates an Api Application set to the Demo profile and binds a PrintLabel to it. A test saves an
 * asset through that Application and stores label settings with SaveLabelSettings before calling
 * Print. It then polls the cups-pdf output folders with PrintedPdf and reads the file with
 * pdftotext and pdfinfo. The timestamp passed to PrintedPdf is taken before Print, so older PDFs
 * holding the same text are skipped.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Threading;
using Ixtelix.Columna.Api;
using Ixtelix.Columna.LabelPrinter;
using Microsoft.VisualBasic;
using Xunit;

namespace Columna.Tests.CSharp
{
    /// <summary>
    /// Asset labels printed by Columna.PrintLabel to the CUPS queue "PDF" (cups-pdf), on a Demo
    /// database of its own; the Api shares the one data set, so this runs in its collection.
    /// </summary>
    [Collection("AnlDataSet")]
    public class PrintLabelTests : IDisposable
    {
        private readonly Application _app;
        private readonly PrintLabel _label;

        public PrintLabelTests()
        {
            // A new GUID folder per instance gives each test its own profiles.xml.
            var dir = Path.Combine(Path.GetTempPath(), "columna-label-tests", Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            // Set before the Api object is created on the next line, so that object is created
            // with this path in place.
            Environment.SetEnvironmentVariable("COLUMNA_PROFILES", Path.Combine(dir, "profiles.xml"));
            // Interaction.CreateObject creates the object late-bound from its ProgID, and the cast
            // fails unless the returned object is an Application.
            _app = (Application)Interaction.CreateObject("Columna.Api");
            _app.ReadLicense();
            _app.ProfileName = "Demo";
            _app.CurrentUser = "tester";
            _app.BranchNumber = 1;
            _app.ClientNumber = 1;
            _app.BusinessYearNr = 1;
            _label = (PrintLabel)Interaction.CreateObject("Columna.PrintLabel");
            // The label uses the same Application whose collections NewAsset saves into, so the
            // keys NewAsset returns are the ones Print receives.
            _label.Application = _app;
        }

        /// <summary>
        /// Only the Api object is disposed.
        /// </summary>
        public void Dispose() => _app.Dispose();

        /// <summary>An asset in a group, at a location, saved through the Api's collections.</summary>
        private Asset NewAsset(string inventoryNumber)
        {
            var group = _app.Groups.AddNew();
            group.Name = "Fahrzeuge";
            var location = _app.Locations.AddNew();
            location.Name = "Lager Nord";
            // The group and location are saved first, and the asset then takes their Key values.
            Assert.True(_app.Groups.Save() && _app.Locations.Save());
            var asset = _app.Assets.AddNew();
            asset.GroupKey = group.Key;
            asset.PlaceKey = location.Key;
            asset.Name = "Gabelstapler";
            // PrintedPdf looks for this number in the PDF text, so a unique value picks out this
            // test's label.
            asset.InventoryNumber = inventoryNumber;
            asset.PurchaseDate = new DateTime(2023, 3, 14);
            Assert.True(_app.Assets.Save());
            return asset;
        }

        private void SaveLabelSettings(string printer = "PDF", int fontSize = 12, decimal distance = 1)
        {
            // With null, no Printer text is written, and any value stored earlier stays as it was.
            if (printer != null) _label.SaveLongText("Printer", printer);
            _label.SetSetting("Font", FontFamily.GenericSansSerif.Name);
            _label.SetSetting("FontSize", fontSize);
            _label.SetSetting("NumberOfPrints", 1);
            _label.SetSetting("DistanceFromLeftBorder", distance);
            // The standard statement is saved as the SQLStatement text with every other setting.
            _label.SaveLongText("SQLStatement", _label.GetStandardSQLStatement());
        }

        private static string Run(string tool, string args)
        {
            // Redirecting output requires UseShellExecute to be false.
            var p = Process.Start(new ProcessStartInfo(tool, args) { RedirectStandardOutput = true, UseShellExecute = false });
            // The output is read to the end before WaitForExit, so a full pipe cannot block the
            // child process.
            var output = p.StandardOutput.ReadToEnd();
            p.WaitForExit();
            return output;
        }

        /// <summary>Where the word starts on the PDF's page, in points from the left edge.</summary>
        private static double WordLeft(string pdf, string word) =>
            double.Parse(Regex.Match(Run("pdftotext", $"-bbox \"{pdf}\" -"), $"<word xMin=\"([\\d.]+)\"[^>]*>{word}<").Groups[1].Value, CultureInfo.InvariantCulture);

        /// <summary>The first PDF written by cups-pdf after since whose text contains text.</summary>
        private static string PrintedPdf(string text, DateTime since)
        {
            // The PDF is looked for in two places: the PDF folder in the user's home and the
            // user's folder under the cups-pdf spool.
            var dirs = new[] { Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF"),
                               Path.Combine("/var/spool/cups-pdf", Environment.UserName) };
            // The search tries up to 120 times with 500 ms pauses, so it waits about 60 seconds
            // before returning null.
            for (var i = 0; i < 120; i++)
            {
                // Folders that do not exist are skipped. A file matches only if it was written at
                // or after since and its extracted text contains the text, and the first match in
                // listing order is returned.
                var pdf = dirs.Where(Directory.Exists).SelectMany(d => Directory.GetFiles(d, "*.pdf"))
                              .FirstOrDefault(f => File.GetLastWriteTime(f) >= since && Run("pdftotext", $"\"{f}\" -").Contains(text));
                if (pdf != null) return pdf;
                Thread.Sleep(500);
            }
            return null;
        }

        [Fact]
        public void Print_WritesTheAssetsLabelToThePdfPrinter()
        {
            // Set one second before now, so a file time that falls just below the clock still
            // passes the >= check.
            var since = DateTime.Now.AddSeconds(-1);
            // "INV-" plus the first 8 of the GUID's 32 hex digits.
            var inventoryNumber = "INV-" + Guid.NewGuid().ToString("N").Substring(0, 8);
            var asset = NewAsset(inventoryNumber);
            SaveLabelSettings(distance: 1.5m);
            _label.SetSetting("Landscape", true);

            // The fault test expects 0 only when printing succeeded.
            Assert.Equal(0, _label.Print(asset.Key));

            var pdf = PrintedPdf(inventoryNumber, since);
            Assert.NotNull(pdf);
            var text = Run("pdftotext", $"\"{pdf}\" -");
            Assert.Contains("Gabelstapler", text);
            Assert.Contains("Lager Nord", text);
            // The date is formatted with the current culture's short date pattern, so the check
            // depends on the label using that same culture.
            Assert.Contains(new DateTime(2023, 3, 14).ToString("d"), text);
            // pdfinfo prints "Page size: W x H"; for example, a landscape A4 page gives 842 x 595,
            // and the width is larger.
            var size = Regex.Match(Run("pdfinfo", $"\"{pdf}\""), @"Page size:\s+([\d.]+) x ([\d.]+)");
            Assert.True(double.Parse(size.Groups[1].Value, CultureInfo.InvariantCulture) > double.Parse(size.Groups[2].Value, CultureInfo.InvariantCulture), "landscape page");
            // The position is read before the file is deleted, to compare it with the second
            // print.
            var left = WordLeft(pdf, "Gabelstapler");
            File.Delete(pdf);

            // Half centimetres count: at 2.5 cm the label starts right of where it starts at 1.5 cm.
            since = DateTime.Now.AddSeconds(-1);
            // One extra centimetre is about 28.35 points, while the check only needs a shift of
            // more than 1 point.
            SaveLabelSettings(distance: 2.5m);
            Assert.Equal(0, _label.Print(asset.Key));
            pdf = PrintedPdf(inventoryNumber, since);
            Assert.True(WordLeft(pdf, "Gabelstapler") > left + 1, "2.5 cm prints right of 1.5 cm");
            File.Delete(pdf);
        }

        [Fact]
        public void Print_ReturnsACodeForEachFault()
        {
            var asset = NewAsset("INV-1");
            // An empty key throws before any settings are looked at.
            Assert.Throws<ArgumentException>(() => _label.Print(""));
            Assert.Equal(-1, _label.Print(asset.Key)); // no settings yet
            // Without a printer the name is empty, which Mono's printing takes as an invalid printer.
            SaveLabelSettings(printer: null);
            // Saves the other settings but no Printer text.
            Assert.Equal(-2, _label.Print(asset.Key));
            // Defaults write Printer "PDF" again, so only the zero font size can lead to -1 here.
            SaveLabelSettings(fontSize: 0);
            Assert.Equal(-1, _label.Print(asset.Key));
            SaveLabelSettings();
            // This key belongs to no saved asset.
            Assert.Equal(-3, _label.Print("1_0_999"));   // no such asset: nothing to print
            // int.MaxValue becomes the decimal distance.
            SaveLabelSettings(distance: int.MaxValue);
            Assert.Equal(-4, _label.Print(asset.Key));   // the left margin overflows
        }
    }
}
