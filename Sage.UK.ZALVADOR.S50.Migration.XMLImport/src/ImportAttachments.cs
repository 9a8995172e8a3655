/*
 * Imports document-library attachments: each XML "Attachment" element deserializes into
 * S50ExpDocLib, and ImportAttachments copies the files it points at into an "Attachments" folder
 * under the new company path. The company path, IShortcuts and IFolder must be set, through the
 * three-argument constructor or Init, before Import runs. Import creates the Attachments folder
 * and gives a one-time shortcut warning through the shared WarningGiven flag. It then builds the
 * destination Attachments\Type\SageCode, rejects destinations that resolve outside that folder,
 * and passes the copy to IFolder. An IOException becomes a warning that still returns true, and
 * any other exception is logged as an error and returns false.
 */
using System;
using System.Globalization;
using System.IO;
using System.Xml.Serialization;
using Sage.UK.ZALVADOR.S50.Migration.Common;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    [XmlRoot("Attachment")]
    public class S50ExpDocLib : S50Base
    {
        [XmlAttribute]
        public string Path
        {
            get;
            set;
        }

        [XmlAttribute]
        public string SageCode
        {
            get;
            set;
        }

        [XmlAttribute]
        public string Type
        {
            get;
            set;
        }
    }

    public class ImportAttachments : ImporterBase, IImporter2
    {
        private IShortcuts _shortcuts;
        private string _newSageCompanyPath;
        private IFolder _folder;
        private bool _disposed;

        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
            }

            _disposed = true;

            base.Dispose(disposing);
        }

        /// <summary>
        /// Leaves the company path, shortcuts and folder null, so Init must be called before
        /// Import.
        /// </summary>
        public ImportAttachments()
        {

        }

        public ImportAttachments(string newSageCompanyPath, IShortcuts shortcuts, IFolder folder)
        {
            _newSageCompanyPath = newSageCompanyPath;
            _folder = folder;
            _shortcuts = shortcuts;
        }

        public void Init(string newSageCompanyPath, IShortcuts shortcuts, IFolder folder)
        {
            _newSageCompanyPath = newSageCompanyPath;
            _folder = folder;
            _shortcuts = shortcuts;
        }

        public bool Import(ISourceEntity source)
        {
            Prepare();

            var result = string.Empty;

            try
            {
                Status.Update("Importing Attachments... ", "");

                var libraryAttachment = source as S50ExpDocLib;
                // Captured before any file work so the IOException warning can name the
                // attachment's SageCode.
                result = libraryAttachment.SageCode;

                _folder.CreateDirectory(Path.Combine(_newSageCompanyPath, "Attachments"));

                // The warning is raised at most once per IShortcuts instance: WarningGiven is set
                // straight after, and the short-circuit skips AllShotcuts from then on.
                if (!_shortcuts.WarningGiven && !_shortcuts.AllShotcuts(libraryAttachment.Path))
                {
                    Status.Warn(StatusArea.DocumentLibraryAttachments, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(8600), SageMigration.DestinationProductName), 8600);
                    _shortcuts.WarningGiven = true;
                }

                var attachmentsRoot = Path.GetFullPath(Path.Combine(_newSageCompanyPath, @"Attachments"));
                // GetFullPath resolves any ".." segments. For example, root C:\Co\Attachments with
                // Type "SALES" and SageCode "ABC" gives C:\Co\Attachments\SALES\ABC.
                var destination = Path.GetFullPath(Path.Combine(attachmentsRoot, libraryAttachment.Type, libraryAttachment.SageCode));

                // The appended separator stops a sibling such as C:\Co\AttachmentsX from passing
                // the prefix test, and the comparison ignores case. InvalidDataException is not an
                // IOException, so a rejected path goes to the general catch and Import returns
                // false.
                if (!destination.StartsWith(attachmentsRoot.TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase))
                {
                    throw new InvalidDataException(string.Format(CultureInfo.InvariantCulture, "Invalid attachment location: {0}", libraryAttachment.SageCode));
                }

                return _folder.CopyFiles(libraryAttachment.Path, destination, libraryAttachment.SageCode);
            }
            catch (IOException)
            {
                // File-system failures are reported as warning 8601 against the SageCode and
                // return true, so the migration carries on.
                Status.Warn(StatusArea.DocumentLibraryAttachments, Status.GetMessageString(8601), 8601, result);

                return true;
            }
            catch (Exception ex)
            {
                return LogError(this, ex: ex);
            }
            finally
            {
                WrapUp();
            }
        }

        public bool Rollback()
        {
            return true;
        }

        /// <summary>
        /// Formats message 8699 with the given object and always returns false, so callers can
        /// return its result directly.
        /// </summary>
        public bool LogError(object message, string currentRef = "", Exception ex = null)
        {
            Status.Error(StatusArea.DocumentLibraryAttachments, string.Format(Status.GetMessageString(8699), message), 8699, currentRef, ex);
            return false;
        }
    }
}
