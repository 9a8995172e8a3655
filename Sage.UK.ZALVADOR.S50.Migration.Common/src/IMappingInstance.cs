/*
 * Mapping instance contract: Init takes the plugin's properties, and text and tag properties
 * describe the mapping; ReadSource and ReadDestination write through an XmlWriter; mapped records
 * are kept in an int-keyed dictionary and updated by id.
 */
using System;
using System.Collections.Generic;
using System.Xml;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public interface IMappingInstance
        {
        void Init(IPluginProperties plugin);
        EMappingType Type { get; }
        /// <summary>
        /// isPlural defaults to false.
        /// </summary>
        String MappingDescription(bool isPlural = false);
        String NoItemText { get; }
        Boolean MappingUnique { get; }
        Boolean AnswersUnique { get; }
        String DataPath { get; set; }
        String SourceHeaderTag { get; }
        String SourceTag { get; }
        String DestinationHeaderTag { get; }
        String DestinationTag { get; }
        Boolean DestinationFromSage { get; }
        /// <summary>
        /// id defaults to 1 when omitted.
        /// </summary>
        Boolean CanCreate(int id = 1);
        String CreationOptionText { get; }
        Boolean IncludeMappingOption(int sourceId, int targetId);
        /// <summary>
        /// The id and both rate strings default to empty, so a call with only a description is
        /// allowed; the result is an int.
        /// </summary>
        int AutoMap(string description, string id = "", string sourceRate = "", string destinationRate = "");
        String SourceHeading { get; }
        String DestinationHeading { get; }
        Boolean MappingConfirm { get; }
        String MappingConfirmText { get; }
        String MappingErrorText { get; }
        String MappingHelpText { get; }
        void ReadSource(XmlWriter writer);
        void ReadDestination(XmlWriter writer);
        /// <summary>
        /// The dictionary is settable, so a whole replacement can be assigned.
        /// </summary>
        Dictionary<int, IMappedRecord> MappedRecords { get; set; }
        void UpdateMapping(int id, IMappedRecord mapping);
        void ClearMappings();
        }
    }
