/*
 * Runs small workflows through the shared host and checks what the file activities produce: files
 * saved into the Store folder under the install directory, a zip of given files, and exported PDF
 * bytes. Each test defines and runs its own workflow with ErpHost.Run, which fails the test unless
 * the workflow succeeded, and then reads the bound output arguments by name. Expected links are
 * the host's base URL followed by Store/ and the saved file's name.
 */
using System;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text;
using Xunit;

namespace ErpCommon.Tests
{
    [Collection("erp")]
    public class FileTests
    {
        readonly ErpHost _h;
        public FileTests(ErpHost h) { _h = h; }

        /// <summary>
        /// Declares the three out arguments that the save and compress activities bind through
        /// FileName, AbsoluteURL and ErrorMessage, so the tests can read them from the outputs
        /// dictionary under these names.
        /// </summary>
        const string FileOut = "<x:Property Name=\"File\" Type=\"OutArgument(x:String)\" /><x:Property Name=\"Url\" Type=\"OutArgument(x:String)\" />" +
                               "<x:Property Name=\"Err\" Type=\"OutArgument(x:String)\" />";

        [Fact]
        public void SaveToFileWritesIntoTheStore()
        {
            var o = _h.Run(FileOut, "", "<m:SaveToFile Data=\"hello store\" Extension=\"txt\" FileName=\"[File]\" AbsoluteURL=\"[Url]\" ErrorMessage=\"[Err]\" />");
            string file = (string)o["File"];
            Assert.Equal(Path.Combine(_h.InstallDir, "Store"), Path.GetDirectoryName(file));
            Assert.Equal("hello store", File.ReadAllText(file));
            Assert.Equal("http://erp.test/Store/" + Path.GetFileName(file), o["Url"]);
        }

        [Fact]
        public void SaveResourceWritesTheResourceData()
        {
            var o = _h.Run(FileOut, "", "<m:SaveResourceToFile ResourceID=\"RES1\" FileName=\"[File]\" AbsoluteURL=\"[Url]\" ErrorMessage=\"[Err]\" />");
            string file = (string)o["File"];
            // Only the part of the name up to the dollar sign and the extension are checked, not
            // the whole stored name.
            Assert.StartsWith("Price list$", Path.GetFileName(file));
            Assert.EndsWith(".csv", file);
            Assert.Equal("a,b\n1,2", File.ReadAllText(file));
        }

        [Fact]
        public void CompressZipsTheGivenFilesIntoTheStore()
        {
            // A fresh GUID-named folder keeps this run's input files apart from the Store folder
            // and from other runs.
            string dir = Path.Combine(_h.InstallDir, "in" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            File.WriteAllText(Path.Combine(dir, "a.txt"), "A");
            File.WriteAllText(Path.Combine(dir, "b.txt"), "B");
            // Data is typed as object, so the list of full paths is written as a XAML List of
            // strings inside an explicit InArgument element rather than as an attribute.
            var o = _h.Run(FileOut, "",
                "<m:CompressFile FriendlyName=\"bundle.zip\" FileName=\"[File]\" AbsoluteURL=\"[Url]\" ErrorMessage=\"[Err]\"><m:CompressFile.Data><InArgument x:TypeArguments=\"x:Object\">" +
                "<scg:List x:TypeArguments=\"x:String\"><x:String>" + Path.Combine(dir, "a.txt") + "</x:String><x:String>" + Path.Combine(dir, "b.txt") + "</x:String></scg:List>" +
                "</InArgument></m:CompressFile.Data></m:CompressFile>");
            // On success the compress activity sets the error output to an empty string; the
            // export test below expects null instead.
            Assert.Equal("", o["Err"]);
            string file = (string)o["File"];
            Assert.Equal(Path.Combine(_h.InstallDir, "Store"), Path.GetDirectoryName(file));
            Assert.StartsWith("bundle$", Path.GetFileName(file));
            Assert.Equal("http://erp.test/Store/" + Path.GetFileName(file), o["Url"]);
            // Entries are compared by bare name and sorted, so the check holds whatever order the
            // files were added in.
            using (var z = ZipFile.OpenRead(file))
                Assert.Equal(new[] { "a.txt", "b.txt" }, z.Entries.Select(e => e.Name).OrderBy(n => n).ToArray());
        }

        [Fact]
        public void ExportFileAndExportReportGiveDocuments()
        {
            var o = _h.Run("<x:Property Name=\"Pdf\" Type=\"OutArgument(x:Byte[])\" /><x:Property Name=\"Report\" Type=\"OutArgument(x:Byte[])\" />" +
                           "<x:Property Name=\"NoReport\" Type=\"OutArgument(x:String)\" /><x:Property Name=\"WF\" Type=\"InArgument(c:WFHelper)\" />" +
                           "<x:Property Name=\"Err\" Type=\"OutArgument(x:String)\" />", "",
                "<m:ExportFile Data=\"&lt;h1&gt;Invoice 7&lt;/h1&gt;\" Format=\"pdf\" Result=\"[Pdf]\" ErrorMessage=\"[Err]\" />" +
                "<m:ExportReport ReportID=\"SALES\" ReportFilter=\"Pune\" ReportFormat=\"PDF\" WF=\"[WF]\" Result=\"[Report]\" />" +
                "<m:ExportReport WF=\"[WF]\" ErrorMessage=\"[NoReport]\" />");
            Assert.Null(o["Err"]);
            // The bytes are read as text so that the PDF header and the heading, which appears as
            // a parenthesised PDF string, can be searched.
            string pdf = Encoding.GetEncoding(28591).GetString((byte[])o["Pdf"]);
            Assert.StartsWith("%PDF", pdf);
            Assert.Contains("(Invoice 7)", pdf);
            Assert.Contains("(Report SALES)", Encoding.GetEncoding(28591).GetString((byte[])o["Report"]));
            // The ExportReport with no ReportID reports through its ErrorMessage rather than
            // failing the workflow, since Run has already asserted success.
            Assert.Equal("No report given", o["NoReport"]);
        }
    }
}
