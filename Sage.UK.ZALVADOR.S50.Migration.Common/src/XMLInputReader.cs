using System;
using System.IO;
using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class XmlStreamProgressEventArgs : EventArgs
    {
        public long CurrentValue { get; set; }
        public long MaximumValue { get; set; }

        public XmlStreamProgressEventArgs(long currentValue, long maximumValue)
        {
            CurrentValue = currentValue;
            MaximumValue = maximumValue;
        }
    }

    /// <summary>
    /// Decrypts the file into memory and returns a reader whose reads raise progress events.
    /// Dispose it only after reading is finished, because it owns the stream.
    /// </summary>
    public class XmlStreamReaderFactory : IDisposable
    {
        #region Members
        private MemoryStream _memoryStream;
        private ProgressStreamWrapper _progress;

        public event XmlStreamProgressDelegate ProgressChanged;
        #endregion

        public XmlReader PrepareReader(string middleGroundFileName)
        {
            Profiling.Begin("XML");
            XmlReader reader = PrepareXmlStreamReader(middleGroundFileName);
            Profiling.End("XML");

            return reader;
        }

        #region Helpers
        /// <summary>
        /// Prepares the XmlReader
        /// </summary>
        /// <param name="middleGroundFileName">Path to the xml file to read</param>
        /// <returns>XmlReader for the specified file</returns>
        private XmlReader PrepareXmlStreamReader(string middleGroundFileName)
        {
            // If decryption returns no document, a null stream is passed to the wrapper.
            _memoryStream = PrepareMemoryStream(middleGroundFileName);
            _progress = PrepareProgress(_memoryStream);
            return PrepareXmlReader(_progress);
        }

        /// <summary>
        /// Prepares the Memory Stream
        /// </summary>
        /// <param name="middleGroundFileName">Path to the XML file to read</param>
        /// <returns>MemoryStream to write and read the decrypted XML file</returns>
        private MemoryStream PrepareMemoryStream(string middleGroundFileName)
        {
            MemoryStream memoryStream = new MemoryStream();

            XmlDocument document = DecryptMiddleGround(middleGroundFileName);

            if (document == null)
            {
                return null;
            }

            document.Save(memoryStream);
            memoryStream.Flush();
            // The stream is rewound so the reader starts at the first byte.
            memoryStream.Position = 0;

            return memoryStream;
        }

        /// <summary>
        /// Prepares the progress
        /// </summary>
        /// <param name="stream">The memory stream containing the decrypted XML file</param>
        private ProgressStreamWrapper PrepareProgress(MemoryStream stream)
        {
            _progress = new ProgressStreamWrapper(stream);
            _progress.PositionChanged += OnProgressChanged;
            return _progress;
        }

        /// <summary>
        /// Prepares the Xml Reader
        /// </summary>
        /// <param name="progress">A stream containing the middle-ground XML</param>
        private XmlReader PrepareXmlReader(ProgressStreamWrapper progress)
        {
            return XmlReader.Create(progress);
        }

        /// <summary>
        /// Report changes to position within the progress stream through there own progress event.
        /// </summary>
        /// <param name="sender">ProgressStreamWrapper sending the event</param>
        /// <param name="args">Event args</param>
        void OnProgressChanged(object sender, EventArgs args)
        {
            var progress = (ProgressStreamWrapper)sender;
            // Read progress is mapped onto 0 to 90 of the status bar. For example, position 500 of
            // length 1000 gives 45.
            Status.Update((int)((double)progress.Position / progress.Length * 90));
            var eventArgs = new XmlStreamProgressEventArgs(progress.Position, progress.Length);
            if (ProgressChanged != null)
            {
                ProgressChanged(this, eventArgs);
            }
        }

        /// <summary>
        /// Performs decryption.
        /// </summary>
        /// <param name="middleGroundFileName">Middleground XML File Path</param>
        /// <returns>Document containing the decrypted XML</returns>
        private XmlDocument DecryptMiddleGround(string middleGroundFileName)
        {
            Status.ProgressReporter.ReportProgress("Decrypting Migration File...");

            XmlDocument document;

            using (var helper = new ExportXMLHelper())
            {
                // The helper is disposed as soon as the document is loaded. The whole XML is then
                // held in memory.
                document = helper.LoadContent(middleGroundFileName);
            }

            return document;
        }
        #endregion

        #region Implementation of IDisposable

        /// <summary>
        /// Performs resource clean-up for this Progress Stream Wrapper
        /// </summary>
        public void Dispose()
        {
            if (_memoryStream != null)
            {
                _memoryStream.Dispose();
            }

            if (_progress != null)
            {
                _progress.Dispose();
            }
        }

        #endregion
    }
}
