/*
 * Two wizard pages let the user map control accounts and default accounts, and each page keeps
 * only the mapper of its own type. On entering a page, OnPageBegin asks the plugin manager for a
 * mapper of that type. If a mapper was already loaded but is a different object from the first one
 * in the page content, the list is cleared and the new mapper is added with its default mapping;
 * otherwise the loaded mapper's mapping is refreshed. The control-accounts page also blocks
 * completion while two or more source entries map to the same destination and lists those
 * destinations in the page message.
 */
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Wizard.Utilities;
using System.Linq;
using System.Windows.Forms;
using Resources = Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.CA.ZALVADOR.S50.Migration.S50.Pages
{
    public class S50CAMappingPageControlAccounts : S50CAMappingPage
    {
        #region Constructors & Destructor

        public S50CAMappingPageControlAccounts()
        {
            Banner = Resources.ResourceUtil.GetString("MappingGrid_ControlAccounts");
            BannerDesc = Resources.ResourceUtil.GetString("MappingGrid_ControlAccounts_Instruction");
        }

        #endregion Constructors & Destructor

        #region Protected Methods

        protected override bool IncludeMapper(IGenericMapper mapper)
        {
            // Only control-account mappers belong on this page.
            return mapper.Type == MapperType.ControlAccounts;
        }

        #endregion Protected Methods

        #region Public Methods

        public override void OnPageBegin()
        {
            Cursor.Current = Cursors.WaitCursor;

            var mapper = PluginManager.GetNewMapper(MapperType.ControlAccounts);
            // Content.Mappers[0] is read only when MapperLoaded is true, so a loaded page must
            // already hold at least one mapper.
            if (MapperLoaded && mapper != Content.Mappers[0])
            {
                MapperLoaded = false;
                Content.Mappers.Clear();
            }

            Cursor.Current = Cursors.WaitCursor;
            if (!MapperLoaded)
            {
                Content.Mappers.Add(mapper);

                // A mapper that was just added starts from its defaults; an already loaded one
                // calls UpdateMapping instead, so the user's earlier choices are not reset.
                mapper.ApplyDefaultMapping();
            }
            else
            {
                mapper.UpdateMapping();
            }

            // The base page runs only after Content.Mappers holds the mapper chosen above.
            base.OnPageBegin();
            Cursor.Current = Cursors.Default;
        }

        #endregion Public Methods

        protected override bool AllMappersFullyMapped
        {
            get
            {
                // ValidateMapping runs first, so the message it sets is refreshed on every read;
                // when it fails, the base check is skipped.
                return ValidateMapping() && base.AllMappersFullyMapped;
            }
        }

        private bool ValidateMapping()
        {
            // If there is no mapper or no mappings, the page never counts as fully mapped.
            var mappings = Content.Mapper?.Mappings;

            if (mappings == null)
            {
                return false;
            }

            // Groups entries by destination and keeps those used more than once. For example, if A
            // and B both map to X and C maps to Y, X has a count of 2 and is kept while Y is
            // dropped. UNMAPPED and CREATENEW are excluded, so many sources may share them.
            var duplicateDestinationValues = mappings
                .GroupBy(x => x.Value)
                .Select(item => new { ItemKey = item.Key, Count = item.Count() })
                .Where(item => item.Count > 1 && !"UNMAPPED".Equals(item.ItemKey.Key) && !"CREATENEW".Equals(item.ItemKey.Key))
                .ToList();

            if (duplicateDestinationValues.Count() > 0)
            {
                // The heading is followed by each duplicated destination's description joined by "
                // ; ", so duplicates P and Q give the heading, a newline, then "P ; Q".
                string errorMessage = "#MappingGrid_ControlAccountValidationError#" + System.Environment.NewLine + duplicateDestinationValues[0].ItemKey.Description;

                for (int i = 1; i < duplicateDestinationValues.Count(); i++)
                {
                    errorMessage += " ; " + duplicateDestinationValues[i].ItemKey.Description;
                }

                Status.Debug("Control Accounts Mapping", errorMessage);
                SetMessage(errorMessage, MessageType.Error);
                return false;
            }

            // When there are no duplicates, any earlier error is replaced by the information
            // message.
            ResetMessage();
            return true;
        }

        private void ResetMessage()
        {
            SetMessage("#MappingGrid_ControlAccount_InfoMsg#", MessageType.Information);
        }
    }

    /// <summary>
    /// Default-account page with the same load flow but no duplicate check, so completion depends
    /// only on the base page.
    /// </summary>
    public class S50CAMappingPageDefaultAccount : S50CAMappingPage
    {
        #region Constructors & Destructor

        public S50CAMappingPageDefaultAccount()
        {
            Banner = Resources.ResourceUtil.GetString("MappingGrid_DefaultAccounts");
            BannerDesc = Resources.ResourceUtil.GetString("MappingGrid_DefaultAccounts_Instruction");
        }

        #endregion Constructors & Destructor

        #region Protected Methods

        protected override bool IncludeMapper(IGenericMapper mapper)
        {
            return mapper.Type == MapperType.DefaultAccounts;
        }

        #endregion Protected Methods

        #region Public Methods

        public override void OnPageBegin()
        {
            Cursor.Current = Cursors.WaitCursor;

            var mapper = PluginManager.GetNewMapper(MapperType.DefaultAccounts);
            if (MapperLoaded && mapper != Content.Mappers[0])
            {
                MapperLoaded = false;
                Content.Mappers.Clear();
            }

            Cursor.Current = Cursors.WaitCursor;
            if (!MapperLoaded)
            {
                Content.Mappers.Add(mapper);

                mapper.ApplyDefaultMapping();
            }
            else
            {
                mapper.UpdateMapping();
            }

            base.OnPageBegin();
            Cursor.Current = Cursors.Default;

            // This message is set after the base page has run, so it is the one shown once the
            // page opens.
            SetMessage("#MappingGrid_DefaultAccount_InfoMsg#", MessageType.Information);
        }
    }

    #endregion Public Methods
}
