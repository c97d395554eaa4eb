/*
 * Holds the settings for receiving one document as settable properties: the file, the receive file
 * mode, duplicate deletion, format and type, the data and information file names, backup options,
 * the save folder and the extension.
 */
namespace Privano.Neo.JxClient
{
    public class ReceiveDocumentParameters
    {
        public string File { get; set; }
        public Common.MakeReceiveFileMode MakeReceiveFileMode { get; set; }
        public bool IsDeleteDuplicated { get; set; }
        public string FormatType { get; set; }
        public string DocumentType { get; set; }
        public string ReceiveDataFileName { get; set; }
        public string ReceiveInformationFileName { get; set; }
        public bool IsReceiveDataBackup { get; set; }
        public Common.BackupFileNameType BackupFileNameType { get; set; }
        public string BackupFileName { get; set; }
        public string SaveFolderName { get; set; }
        public string Extension { get; set; }

        public ReceiveDocumentParameters()
        {
            // The constructor only logs its entry, so every property starts at its default: null
            // strings, false flags and each enum's zero value.
            Logging.DebugBegan();
        }
    }
}
