// Stand-in for the vendor's utilities library: zips files below a root folder and unzips them again (System.IO.Packaging).
using System;
using System.IO;
using System.IO.Packaging;

namespace Ixtelix.Utilities
{
    public static class ZipHelper
    {
        /// <summary>Folder the entry names are taken relative to; a file outside it is stored by its name.</summary>
        public static string RootSourceDir { get; set; }

        public static void ZipFiles(string zipFile, string[] sourceFiles, CompressionOption option)
        {
            using (var package = Package.Open(zipFile, FileMode.Create))
            {
                foreach (var file in sourceFiles)
                {
                    var part = package.CreatePart(PackUriHelper.CreatePartUri(new Uri(EntryName(file), UriKind.Relative)),
                                                  "application/octet-stream", option);
                    using (var input = File.OpenRead(file))
                    using (var output = part.GetStream())
                        input.CopyTo(output);
                }
            }
        }

        /// <summary>Extracts every file of the zip below <paramref name="destinationDir"/>; returns how many.</summary>
        public static int Unzip(string zipFile, string destinationDir)
        {
            int count = 0;
            using (var package = Package.Open(zipFile, FileMode.Open, FileAccess.Read))
            {
                foreach (var part in package.GetParts())
                {
                    var relative = Uri.UnescapeDataString(part.Uri.OriginalString).TrimStart('/')
                                      .Replace('/', Path.DirectorySeparatorChar);
                    var target = Path.Combine(destinationDir, relative);
                    Directory.CreateDirectory(Path.GetDirectoryName(target));
                    using (var input = part.GetStream(FileMode.Open, FileAccess.Read))
                    using (var output = File.Create(target))
                        input.CopyTo(output);
                    count++;
                }
            }
            return count;
        }

        private static string EntryName(string file)
        {
            var full = Path.GetFullPath(file);
            if (!string.IsNullOrEmpty(RootSourceDir))
            {
                var root = Path.GetFullPath(RootSourceDir).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
                           + Path.DirectorySeparatorChar;
                if (full.StartsWith(root, StringComparison.OrdinalIgnoreCase))
                    return full.Substring(root.Length).Replace(Path.DirectorySeparatorChar, '/');
            }
            return Path.GetFileName(full);
        }
    }
}
