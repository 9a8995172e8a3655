/*
 * Builds the target business record from one source Company, then adds a one-time customer and a
 * one-time vendor, each with a zero opening balance. ResetEntities creates three buffer lists.
 * ProcessEntity fills Entity and queues the two contacts and their balances into those lists.
 * SaveEntity then copies the lists into Entity.business. ProcessEntity therefore needs
 * ResetEntities to have run first, and SaveEntity needs ProcessEntity to have created the target
 * collections on Entity.business.
 */
using System;
using System.Collections.Generic;
using System.Text;

using Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers;

using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;

using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Validation;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Attributes;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.DAL;

using SODAL = Sage.CA.ZALVADOR.S1.Migration.XMLImport.DAL;
using Contact = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.Contact;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    public class ImportCompany : ImportEntityBase
    {
        #region --- Private Members ---

        /// <summary>
        /// Holds the contacts queued by AddOneTimeContact until SaveEntity appends them; it is null
        /// until ResetEntities creates it.
        /// </summary>
        private List<Contact> _contactList;
        /// <summary>
        /// Holds the customer opening balances queued by AddOneTimeContact; each entry refers to a
        /// queued customer contact by its id.
        /// </summary>
        private List<ContactOpeningBalances> _customerOpeningBalanceList;
        private List<ContactOpeningBalances> _supplierOpeningBalanceList;

        #endregion

        #region --- Overriden Methods ---

        /// <summary>
        /// Returns false and leaves Entity untouched when the source is not a Company; otherwise it
        /// returns true. The steps run in a fixed order: the business address must be complete
        /// before AddOneTimeContact runs, because that method copies the address's country and
        /// county onto both contact addresses.
        /// </summary>
        protected override bool ProcessEntity(ISourceEntity source)
        {
            Company company = source as Company;
            if (company == null)
            {
                return false;
            }

            //Initiliase Objects
            if (Entity.business_owner == null) Entity.business_owner = new BusinessOwner();
            if (Entity.record_count == null) Entity.record_count = new RecordCount();

            //Set Provision
            Entity.source_product = "Sage 50 CA";
            // The database version becomes the source product version, and the release number
            // becomes the source licence.
            Entity.source_product_version = company.DatabaseVersion.ToStr();
            Entity.source_license = company.ReleaseNumber;
            // The time is taken in UTC, and the uppercase Z in the pattern is not a .NET
            // specifier, so it is copied into the text as a literal Z.
            Entity.created_at = DateTime.UtcNow.ToString("yyyy-MM-dd'T'HH:mm:ssZ");
            Entity.source_tool = ResourceUtil.GetString("MigrationTool_Name");
            Entity.source_tool_version = ConvertHelper.GetRunTimeVersion();
            Entity.schema_id = "https://bdp-service.example/schema/ca/v1/provision.json";

            //Set Name
            SetBusinessOwnerName(company);
            // The business name is read after the owner name is split. Each later Validate call
            // passes it along with the object it checks.
            Entity.business_name = company.Name.GetNonEmptyOrNull();

            //Create Record Count - migration wizard will update all values before posting
            RecordCount recordCount = Entity.record_count;
            {
                // Only these two counts are set here; the bank account count always starts at
                // zero.
                recordCount.bank_account_count = 0;
                Entity.record_count.contact_count = company.ContactCount;
            }

            //Validate
            Validate(Entity, Entity.business_name, true);

            //Initialise Objects
            if (Entity.business == null) Entity.business = new Business();

            //Set Business
            Business business = Entity.business;
            {
                // Phone1 maps to the main telephone and Phone2 to the mobile.
                business.telephone = company.Phone1.GetNonEmpty();
                business.mobile = company.Phone2.GetNonEmpty();

                //Initialise Business Settings
                if (Entity.business.business_settings == null) Entity.business.business_settings = new BusinessSettings();

                //Set Business Settings
                business.business_settings.accounts_start_date = BelviVanImportHelper.GetAccountAsOfStartDate();
                business.business_settings.year_end_date = GetDate(company.FiscalEndDate);

                //Set Mapped Default Ledger Account
                business.business_settings.bank_interest_charges_paid_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("1"));
                business.business_settings.bank_interest_received_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("2"));
                business.business_settings.carriage_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("16"));
                business.business_settings.customer_receipt_discount_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("3"));
                business.business_settings.exchange_rate_gains_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("4"));
                business.business_settings.exchange_rate_losses_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("5"));
                business.business_settings.product_purchase_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("12"));
                business.business_settings.product_sales_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("13"));
                business.business_settings.purchase_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("10"));
                business.business_settings.purchase_discount_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("11"));
                business.business_settings.service_sales_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("14"));
                business.business_settings.vendor_payment_discount_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("15"));
                business.business_settings.other_payment_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("6"));
                business.business_settings.other_receipt_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("7"));
                business.business_settings.sales_discount_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("9"));
                business.business_settings.sales_ledger_account_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.LedgerAccount, GetMappedDefaultAccount("8"));

                //Validate Business Settigns
                Validate(business.business_settings, Entity.business_name, true);

                //Initialise Address Objects
                if (Entity.business_address == null) Entity.business_address = new BusinessAddress();

                //Set Business Address
                BusinessAddress address = Entity.business_address;
                {
                    address.postcode = company.PostCode.GetNonEmpty();
                    address.street_1 = company.Street1.GetNonEmpty();
                    address.street_2 = company.Street2.GetNonEmpty();

                    address.city = company.City.GetNonEmpty();
                    // For a US or Canadian company whose province matches no region, an error is
                    // recorded in the migration wizard status, but processing continues. In that
                    // case the county stays unset.
                    if (BelviVanImportHelper.IsCountryUSorCanada(company.Country) && AddressRegion.FindByAny(company.Prov, true) == null)
                    {
                        ValidationMessage msg = new ValidationMessage(company.Name,
                            typeof(BusinessAddress).GetProperty("county"), company.Prov ?? "",
                            string.Format(ResourceUtil.GetString("ErrorReport_InvalidProvince"), company.Prov),
                             company.GetIdentifiableInfo(), null);
                        Status.Error(StatusArea.MigrationWizard, msg.ToString());
                    }

                    // The lookup is repeated here so that a matched region sets both the county
                    // and the shared default province. An unmatched province changes neither.
                    AddressRegion reg = AddressRegion.FindByAny(company.Prov, true);
                    if (reg != null) address.county = reg.Id;

                    // Other importers that read BelviVanImportHelper.DefaultProvince see this
                    // company's province only when it matched; otherwise the earlier value stays.
                    if (reg != null) BelviVanImportHelper.DefaultProvince = reg.Id;
                    // The source country is turned into a two-letter code, with the company's
                    // identifying information and "CA" passed to the helper as well.
                    address.country = BelviVanImportHelper.GetTwoLetterCountryCode(company.Country, company.GetIdentifiableInfo(), "CA").GetNonEmpty();

                    //Validate
                    Validate(address, Entity.business_name, true);
                }

                // This runs last because the contacts copy business_address.country and county,
                // and it needs the buffer lists from ResetEntities.
                AddOneTimeContact();
                return true;
            }
        }

        protected override void ResetEntities()
        {
            // Gives each run empty buffers, so contacts queued for one company are not saved again
            // with the next.
            _contactList = new List<Contact>();
            _customerOpeningBalanceList = new List<ContactOpeningBalances>();
            _supplierOpeningBalanceList = new List<ContactOpeningBalances>();
        }

        /// <summary>
        /// Appends each buffer to the matching list on Entity.business. Those lists are created in
        /// AddOneTimeContact, so calling this before ProcessEntity has succeeded would find them
        /// missing.
        /// </summary>
        protected override void SaveEntity(ISourceEntity source)
        {
            if (_contactList != null)
            {
                foreach (Contact contact in _contactList)
                {
                    Entity.business.contacts.Add(contact);
                }
            }



            if (_customerOpeningBalanceList != null)
            {
                foreach (ContactOpeningBalances openingBalance in _customerOpeningBalanceList)
                {
                    Entity.business.customer_opening_balances.Add(openingBalance);
                }
            }


            if (_supplierOpeningBalanceList != null)
            {
                foreach (ContactOpeningBalances openingBalance in _supplierOpeningBalanceList)
                {
                    Entity.business.supplier_opening_balances.Add(openingBalance);
                }
            }

        }

        #endregion

        #region --- private Methods ---

        /// <summary>
        /// Returns without setting the owner name when the company name is null or blank. Otherwise
        /// it splits the name at its first space and keeps at most 24 characters of each part.
        /// </summary>
        private void SetBusinessOwnerName(Company data)
        {
            if (string.IsNullOrWhiteSpace(data.Name)) return;
            string firstName, lastName;
            // The index comes from the untrimmed name. A name that starts with a space gives 0 and
            // falls into the single-word branch.
            int index = data.Name.IndexOf(' ');
            // With no space, index is -1. For example, "Acme" gives "Acme" as the first name and
            // "-" as the last name.
            if (index <= 0)
            {
                firstName = data.Name.GetNonEmptyOrNull();
                lastName = "-";

            }
            else
            {
                // For "Maple Leaf Traders", index is 5, so the first name is "Maple" and the last
                // name is the slice from the space onward, " Leaf Traders".
                firstName = data.Name.Trim().Substring(0, index).GetNonEmptyOrNull();
                lastName = data.Name.Trim().Substring(index, data.Name.Trim().Length - index).GetNonEmptyOrNull();
            }
            // The name is cut to at most 24 characters; Math.Min keeps Substring in range for
            // shorter names. If Trim leaves a single word, the part after the space is empty and
            // GetNonEmptyOrNull gives the not-applicable text for it, never null.
            Entity.business_owner.first_name = firstName.Substring(0, System.Math.Min(firstName.Length, 24));
            Entity.business_owner.last_name = lastName.Substring(0, System.Math.Min(lastName.Length, 24));
        }

        /// <summary>
        /// Creates a customer and a vendor, both built from source reference "0", each with one
        /// main address. It queues each of them with a matching opening balance. It also makes sure
        /// the contacts and opening balance lists exist on Entity.business so that SaveEntity can
        /// add to them.
        /// </summary>
        private void AddOneTimeContact()
        {
            if (Entity.business.contacts == null)
                Entity.business.contacts = new List<Contact>();
            //Adding One Time Customer

            string customerRef = "0";
            
            Contact oneTimeCustomer = new Contact();
            // The customer and vendor both start from reference "0". Their ids differ only through
            // GetCustomerId and GetVendorId.
            oneTimeCustomer.id = ConvertHelper.GetCustomerId(customerRef);
            oneTimeCustomer.name = ResourceUtil.GetString("OneTime_Customer");
            //Contact Type
            oneTimeCustomer.contact_type_ids = new string[] { "CUSTOMER" };

            //Address
            Address address2 = new Address();
            // The address id is built from the contact id and line "1", since each contact has a
            // single address.
            address2.id = ConvertHelper.GetLineNumberId(oneTimeCustomer.id, "1");
            address2.name = ResourceUtil.GetString("#OneTime_MainContact#");
            // The country and region come from the company address set in ProcessEntity. When no
            // province matched, the region is null.
            address2.country_id = Entity.business_address.country;
            address2.region = Entity.business_address.county;
            address2.is_main_address = true;
            address2.is_main_address = true;
            // The customer's address is typed SALES, and the vendor's is typed PURCHASING.
            address2.address_type_id = "SALES";
            oneTimeCustomer.addresses = new List<Address>();
            oneTimeCustomer.addresses.Add(address2);
            //Validate
            Validate(oneTimeCustomer, oneTimeCustomer.reference, true);

            // The contact is only queued here. SaveEntity copies it into Entity.business.contacts.
            _contactList.Add(oneTimeCustomer);

            // The list is created here, not in SaveEntity, so that SaveEntity's Add calls have a
            // target.
            if (Entity.business.customer_opening_balances == null)
                Entity.business.customer_opening_balances = new List<ContactOpeningBalances>();

            _customerOpeningBalanceList.Add(GetOneTimeContactOpeningBalance(oneTimeCustomer));

            //Adding One Time Vendor

            string supplierRef = "0";
            Contact oneTimeSupplier = new Contact();
            // The vendor mirrors the customer steps, differing in its id helper, resource name,
            // contact type and address type.
            oneTimeSupplier.id = ConvertHelper.GetVendorId(supplierRef);
            oneTimeSupplier.name = ResourceUtil.GetString("OneTime_Vendor");
            //Contact Type
            oneTimeSupplier.contact_type_ids = new string[] { "VENDOR" };

            //Address
            Address address3 = new Address();
            address3.id = ConvertHelper.GetLineNumberId(oneTimeSupplier.id, "1");
            address3.name = ResourceUtil.GetString("#OneTime_MainContact#");
            address3.country_id = Entity.business_address.country;
            address3.region = Entity.business_address.county;
            address3.is_main_address = true;
            address3.is_main_address = true;
            address3.address_type_id = "PURCHASING";
            oneTimeSupplier.addresses = new List<Address>();
            oneTimeSupplier.addresses.Add(address3);

            //Validate
            Validate(oneTimeSupplier, oneTimeSupplier.reference, true);

            _contactList.Add(oneTimeSupplier);

            if (Entity.business.supplier_opening_balances == null)
                Entity.business.supplier_opening_balances = new List<ContactOpeningBalances>();

            // This balance goes into the supplier list, which SaveEntity copies into
            // supplier_opening_balances.
            _supplierOpeningBalanceList.Add(GetOneTimeContactOpeningBalance(oneTimeSupplier));
        }

        /// <summary>
        /// Builds an opening balance for a contact. Its id is the contact id with the opening
        /// balance prefix, and its reference is the contact's display name.
        /// </summary>
        private ContactOpeningBalances GetOneTimeContactOpeningBalance(Contact contact)
        {
            ContactOpeningBalances openingBalance = new ContactOpeningBalances();

            openingBalance.id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.ContactOpeningBalance, contact.id);

            openingBalance.contact_id = contact.id;
            openingBalance.reference = contact.name;
            // The increase is zero, so the balance records an opening entry of nothing. The date
            // then comes from the shared opening balance date.
            BelviVanImportHelper.IncreaseContactOpeningBalance(openingBalance, 0);
            openingBalance.date = BelviVanImportHelper.GetOpeningBalanceDate();

            return openingBalance;
        }

        #endregion
    }
}
