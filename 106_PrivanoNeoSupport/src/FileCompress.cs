/*
 * Adds one file, found under the folder Common.GetNeoRoot returns, to a zip archive, creating the
 * archive when it does not exist and replacing any entry of the same name.
 */
using System.IO;
using System.IO.Compression;

namespace Privano.Neo.Support
{
    /// <summary>
    /// サポート用 zip への追加（GetData が呼ぶ。圧縮は System.IO.Compression）。
    /// </summary>
    public class FileCompress
    {
        /// <summary>NEO の設置フォルダからの相対パスのファイルを、その相対パスの名前で zip に加えます（zip が無ければ作ります）。</summary>
        public void Compress(string zipFileName, string relativePath)
        {
            string source = Path.Combine(Common.GetNeoRoot(), relativePath.Replace('\\', Path.DirectorySeparatorChar));
            using (FileStream stream = new FileStream(zipFileName, FileMode.OpenOrCreate, FileAccess.ReadWrite))
            using (ZipArchive zip = new ZipArchive(stream, ZipArchiveMode.Update))
            {
                // Zip entry names use forward slashes, so log\a.txt is stored as log/a.txt, which
                // is also the name GetEntry looks for on a later call.
                string entryName = relativePath.Replace('\\', '/');
                ZipArchiveEntry old = zip.GetEntry(entryName);
                if (old != null) old.Delete();
                ZipArchiveEntry entry = zip.CreateEntry(entryName);
                // FileShare.ReadWrite lets the file be copied while another process still has it
                // open for writing.
                using (Stream target = entry.Open())
                using (FileStream input = new FileStream(source, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                {
                    input.CopyTo(target);
                }
            }
        }
    }
}
