/*
 * Implements IMappingInstance as an inert mapping that reports type End and does no work. Its read
 * and mapping calls ignore their arguments, CanCreate answers false, AutoMap answers 0 and
 * IncludeMappingOption answers true for every pair of ids. The properties with private setters are
 * never assigned here, so they stay null or false, while DataPath simply stores what it is given.
 * The only live state is the MappedRecords dictionary.
 */
using System.Collections.Generic;
using System.Xml;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class NullMapping : IMappingInstance
    {
        /// <summary>
        /// Starts empty and changes only when a caller replaces it through MappedRecords, because
        /// UpdateMapping and ClearMappings leave it untouched.
        /// </summary>
        private Dictionary<int,IMappedRecord> _mappedRecords = new Dictionary<int, IMappedRecord>();

        public void Init(IPluginProperties plugin)
        { }

        #region IMappingInstance Members

        public EMappingType Type
        {
            get { return EMappingType.End; }
        }

        public string MappingDescription(bool isPlural)
        {
            return "Null Mapping";
        }

        public string NoItemText { get; private set; }

        public bool MappingUnique { get; private set; }

        public bool AnswersUnique { get; private set; }

        public string DataPath { get; set; }

        public string SourceHeaderTag { get; private set; }

        public string SourceTag { get; private set; }

        public string DestinationHeaderTag { get; private set; }

        public string DestinationTag { get; private set; }

        public bool DestinationFromSage { get; private set; }

        public bool CanCreate(int id)
        {
            return false;
        }

        public string CreationOptionText { get; private set; }

        public int AutoMap(string description, string id, string sourceRate, string destinationRate)
        {
            return 0;
        }

        public string SourceHeading { get; private set; }

        public string DestinationHeading { get; private set; }

        public bool MappingConfirm { get; private set; }

        public string MappingConfirmText { get; private set; }

        public string MappingErrorText { get; private set; }

        public string MappingHelpText { get; private set; }

        public void ReadSource(XmlWriter writer)
        {}

        public void ReadDestination(XmlWriter writer)
        {}

        /// <summary>
        /// The getter hands out the live dictionary, so callers that add entries to it see those
        /// entries on later reads.
        /// </summary>
        public Dictionary<int, IMappedRecord> MappedRecords
        {
            get { return _mappedRecords; }
            set { _mappedRecords = value; }
        }

        public void UpdateMapping(int id, IMappedRecord mapping)
        {}

        public void ClearMappings()
        {}

        public bool IncludeMappingOption(int sourceId, int targetId)
        {
            return true;
        }

        #endregion
    }
}
