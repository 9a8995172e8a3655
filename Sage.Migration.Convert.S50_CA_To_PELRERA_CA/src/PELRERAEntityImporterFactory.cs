/*
 * Routes each element of the middle-ground XML to the importer registered for its tag,
 * deserializing it into a source entity first. The constructor registers the importers, and each
 * one is built on a single shared sheet buffer over one lazily created workbook, so their rows
 * land in the same file. Tags with no registered importer get an empty composite importer instead
 * of null. The factory holds the workbook and importers and releases them in Dispose; CleanUpFiles
 * removes the input XML afterwards.
 */
using Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport;
using Sage.CA.ZALVADOR.PELRERA.Migration.XMLImport.Mappers;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.Mapper;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.CA.ZALVADOR.S50.Migration.S50.Mappers;
using Sage.CA.ZALVADOR.S50.Migration.S50.Spreadsheets.Readers;
using Sage.Migration.Convert.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.OpenXml.Spreadsheet;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;

namespace Sage.Migration.Convert.S50_CA_To_PELRERA_CA
{
    public class PELRERAEntityImporterFactory : EntityImporterFactoryBase, IEntityImporterFactory
    {
        private string InputXMLFile;

        private bool _disposed;

        private OpenXmlSheetBuffer TargetSpreadSheetBuffer { get; set; }

        protected readonly OutputFileNames _fileNames;

        protected readonly Dictionary<string, IImporter2> _importers = new Dictionary<string, IImporter2>();

        public PELRERAEntityImporterFactory(OutputFileNames FileNames, string inputXMLFile)
        {
            InputXMLFile = inputXMLFile;
            _fileNames = FileNames;
            SetupImporters();
        }

        public IEnumerable<IImporter2> AvailableImporters()
        {
            return _importers.Values;
        }

        protected virtual void SetupImporters()
        {
            AddOpenXmlImporter<PELRERAOpenXmlEmployeeImporter>("Employee");
        }

        public ISourceEntity GetEntity(ref XmlReader reader)
        {
            var xmlBase = new Sage.UK.ZALVADOR.S50.Migration.Common.XMLBase();

            switch (reader.Name)
            {
                case "Employee":
                    // Only Employee elements are deserialized; any other tag yields null.
                    return xmlBase.FromXml<Employee>(ref reader);
            }

            return null;
        }

        public IImporter2 GetImporter(ref XmlReader reader)
        {
            IImporter2 importer;

            _importers.TryGetValue(reader.Name, out importer);

            // Every miss returns a new CompositeImporterBase, so callers never get null.
            return importer ?? GetNullImporter();
        }

        public void Import(ref XmlReader reader)
        {
            // The importer is looked up before GetEntity runs, so reader.Name is read while still
            // on the start tag, before deserialization can move the reader.
            GetImporter(ref reader).Import(GetEntity(ref reader));
        }
        public void CleanUpFiles()
        {
            // In verbose debug mode the input XML is left on disk.
            if (!DebugHelper.Verbose)
            {
                RemoveFile(InputXMLFile);
            }
        }


        protected void AddOpenXmlImporter<T>(string xmlTag) where T : IImporter2
        {
            IImporter2 importer = null;

            _importers.TryGetValue(xmlTag, out importer);

            // A composite importer already marked configured is left as it is, so repeated calls
            // for one tag add nothing.
            if (importer != null && (importer as ICompositeImporter).IsConfigured)
                return;

            // Only checked before the workbook exists: if the file is already open, error 9013 is
            // logged and no importer is registered, so the tag later falls to the empty importer.
            if (TargetSpreadSheet == null && new FileAlreadyOpen().IsFileOpen(_fileNames.WorkbookFile))
            {
                var errMsg = string.Format(Status.GetMessageString(9013), _fileNames.WorkbookFile.ToLower());
                Status.Error(Software.Importer, errMsg, 9013, "");
                return;
            }

            // T must have a constructor taking the renderer, or Activator throws; every importer
            // receives the same shared buffer.
            T newImporter = (T)Activator.CreateInstance(typeof(T), GetOpenXMLWorkSheetBuffer());

            // A first registration stores the importer itself; a later one for the same tag is
            // added to the existing composite, which is then marked configured.
            if (importer == null)
            {
                _importers.Add(xmlTag, newImporter);
            }
            else
            {
                (importer as ICompositeImporter).AddImporter(newImporter);
                (importer as ICompositeImporter).IsConfigured = true;
            }
        }

        public override void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        protected override void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                if (disposing)
                {
                    foreach (var importer in _importers.Values)
                    {
                        var disp = importer as IDisposable;
                        if (disp != null)
                        {
                            disp.Dispose();
                        }
                    }

                    if (TargetSpreadSheetBuffer != null)
                    {
                        TargetSpreadSheetBuffer.Dispose();
                    }
                }
            }
            _disposed = true;
            base.Dispose(disposing);
        }

        // get existing or start a new worksheet
        private IOpenXmlFileRenderer GetOpenXMLWorkSheetBuffer()
        {
            // The first call creates and starts the workbook and wraps it in the buffer; later
            // calls return that same buffer.
            if (TargetSpreadSheet == null)
            {
                TargetSpreadSheet = new PELRERAOpenXmlWorkBook(_fileNames.WorkbookFile, new DefaultStyleSheet());
                TargetSpreadSheet.StartWorkBook();
                TargetSpreadSheetBuffer = new OpenXmlSheetBuffer(TargetSpreadSheet);
            }
            return TargetSpreadSheetBuffer;
        }

        private IImporter2 GetNullImporter()
        {
            return new CompositeImporterBase();
        }

        private void RemoveFile(string file)
        {
            try
            {
                if (System.IO.File.Exists(file))
                {
                    System.IO.File.Delete(file);
                }
            }
            catch (Exception ex)
            {
                // Delete failures are only logged at debug level and never thrown.
                Status.Debug(this, ex);
            }
        }
    }
}
