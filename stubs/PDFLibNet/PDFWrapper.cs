// Stand-in for the PDFLibNet renderer, which can't be had here. It holds only the members the
// splitter calls and hands the work to poppler-utils (pdfinfo, pdftoppm), which must be on PATH.
// It is C# because Visual Basic cannot declare ExportJpgProgress, whose handler returns a value.
using System;
using System.Diagnostics;
using System.Linq;
using System.Text.RegularExpressions;

namespace PDFLibNet
{
    /// <summary>donePages of totalPages are rendered; returning true stops the export.</summary>
    public delegate bool ExportJpgProgressHandler(int totalPages, int donePages);

    public class PDFWrapper
    {
        private string pdfFile;

        public event ExportJpgProgressHandler ExportJpgProgress;

        /// <summary>Given to the tools as owner and as user password, so either one opens the file.</summary>
        public string OwnerPassword { get; set; }

        public int PageCount { get; private set; }

        /// <summary>Reads the page count; throws with the tool's message when it can't.</summary>
        public void LoadPDF(string fileName)
        {
            string info = Run("pdfinfo", fileName);
            PageCount = int.Parse(Regex.Match(info, @"^Pages:\s*(\d+)", RegexOptions.Multiline).Groups[1].Value);
            pdfFile = fileName;
        }

        /// <summary>Renders each page as a JPEG: for ".../reportpage.jpg", page 3 is ".../reportpage-3.jpg".</summary>
        public void ExportJpg(string fileName, int fromPage, int toPage, double dpi, int quality, int waitProc)
        {
            string stem = Regex.Replace(fileName, @"\.jpe?g$", "", RegexOptions.IgnoreCase);
            for (int page = fromPage; page <= toPage; page++)
            {
                Run("pdftoppm", "-jpeg", "-jpegopt", "quality=" + quality, "-r", dpi.ToString(System.Globalization.CultureInfo.InvariantCulture),
                    "-f", page.ToString(), "-l", page.ToString(), "-singlefile", pdfFile, stem + "-" + page);
                if (ExportJpgProgress != null && ExportJpgProgress(toPage - fromPage + 1, page - fromPage + 1))
                {
                    break;
                }
            }
        }

        private string Run(string tool, params string[] args)
        {
            if (!string.IsNullOrEmpty(OwnerPassword))
            {
                args = new[] { "-opw", OwnerPassword, "-upw", OwnerPassword }.Concat(args).ToArray();
            }
            // Mono splits Arguments like a POSIX shell: single quotes keep every character as it is.
            string line = string.Join(" ", args.Select(arg => "'" + arg.Replace("'", "'\\''") + "'"));
            var start = new ProcessStartInfo(tool, line)
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
                RedirectStandardError = true,
            };
            using (Process process = Process.Start(start))
            {
                var error = process.StandardError.ReadToEndAsync();
                string output = process.StandardOutput.ReadToEnd();
                process.WaitForExit();
                if (process.ExitCode != 0)
                {
                    throw new Exception(error.Result.Trim());
                }
                return output;
            }
        }
    }
}
