/*
 * Turns each source contact into a target contact with one main address, one main contact person
 * and one opening balance. ProcessEntity builds these and buffers them in private lists, with
 * opening balances split into customer and supplier lists. SaveEntity then appends everything
 * buffered to the business collections on Entity. ResetEntities must run before ProcessEntity,
 * because ProcessEntity adds to the lists without checking them for null. VerifyPreCondition
 * rejects multi-currency contacts that carry a balance.
 */
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities;
using Sage.CA.ZALVADOR.S1.Migration.XMLImport.Helper;
using Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects;
using Sage.Migration.Convert.S50_CA_To_Garnezo_CA.Importers;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using Address = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.Address;
using Contact = Sage.CA.ZALVADOR.S1.Migration.XMLImport.Entities.Contact;
using S50Contact = Sage.CA.ZALVADOR.S50.Migration.S50.Entities.XmlObjects.Contact;

namespace Sage.Migration.Convert.S50_CA_To_Garnezo_CA
{
    /// <summary>
    /// Keeps converted contacts and balances in memory between ProcessEntity and SaveEntity, so
    /// nothing reaches Entity until the save step.
    /// </summary>
    [SuppressMessage("StyleCop.CSharp.MaintainabilityRules", "SA1401:FieldsMustBePrivate", Justification = "Reviewed. Suppression is OK here.")]
    public class ImportContact : ImportEntityBase
    {
        #region Fields

        /// <summary>
        /// ContactList object member
        /// </summary>
        private List<Contact> _contactList;

        /// <summary>
        /// CustomerOpeningBalanceList object member
        /// </summary>
        private List<ContactOpeningBalances> _customerOpeningBalanceList;

        /// <summary>
        /// SupplierOpeningBalanceList object member
        /// </summary>
        private List<ContactOpeningBalances> _supplierOpeningBalanceList;
        
        #endregion

        #region Protected Methods

        /// <see cref="ImportEntityBase.ResetEntities"/>
        protected override void ResetEntities()
        {
            // All three lists start empty here; ProcessEntity depends on them being non-null.
            _contactList = new List<Contact>();
            _customerOpeningBalanceList = new List<ContactOpeningBalances>();
            _supplierOpeningBalanceList = new List<ContactOpeningBalances>();
        }

        /// <summary>
        /// Verifies whether the pre-condition for conversion is met
        /// </summary>
        /// <param name="source">Entity to evaluate for pre-condition</param>
        protected override void VerifyPreCondition(ISourceEntity source)
        {
            // A source that is not a contact passes the precondition silently, with no check
            // applied.
            S50Contact item = source as S50Contact;
            if (item == null)
            {
                return;
            }

            // check for Multicurrency setting
            if (item.UseMultiCurrency && item.Balance != 0)
            {
                // Only the combination is rejected: a multi-currency contact with a zero balance
                // passes and is converted.
                ConvertHelper.ThrowValidationException(item.GetIdentifiableInfo(), ResourceUtil.GetString(@"Message_NotSupported_MultiCurrency"), true);
            }
        }

        /// <see cref="ImportEntityBase.ProcessEntity"/>
        protected override bool ProcessEntity(ISourceEntity source)
        {
            S50Contact item = source as S50Contact;
            if (item == null)
            {
                // Returning false tells the caller this source was not a contact and nothing was
                // buffered.
                return false;
            }

            // make it sure business.contacts is already initialized
            if (Entity.business.contacts == null)
            {
                // Created here so that SaveEntity can add to it later without a null check.
                Entity.business.contacts = new List<Contact>();
            }


            // True -> Customer; False -> Supplier
            var isCustomer = string.Equals(item.ContactType, @"Customer", StringComparison.OrdinalIgnoreCase);

            // Any type other than "Customer", in any letter case, is handled as a supplier below.
            // The type id is upper-cased, so "customer" is stored as "CUSTOMER".
            var contact = new Contact
            {
                id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.GetDataPrefixContactType(item.ContactType), item.Id.ToStr()),
                name = BelviVanImportHelper.GetNonEmpty(item.BusinessName),
                contact_type_ids = new[] { item.ContactType.ToUpper() }
            };

            // Zero or negative net days leave credit_days at its default.
            if (item.DiscNetDay > 0)
            {
                contact.credit_days = item.DiscNetDay;
            }

            // set credit limit for customer
            if (isCustomer && ((CustomerContact)item).CreditLimit > 0)
            {
                // The credit limit is copied only for customers and only when it is positive.
                contact.credit_limit = ((CustomerContact)item).CreditLimit;
            }

            // validate price list if found
            if (isCustomer && ((CustomerContact)item).PriceListId > 0 &&
                !BelviVanImportHelper.IsPriceListIdValid(Entity, ((CustomerContact)item).PriceListId))
            {
                // An unknown price list only raises a warning; the contact is still imported.
                Status.Warn(StatusArea.Entities, string.Format(ResourceUtil.GetString(@"ErrorReport_PriceListIdNotValid"), contact.name));
            }

            // Default account for contact
            if (!string.IsNullOrEmpty(item.DefaultAccountNo))
            {
                // A customer's default account becomes its sales account, and a supplier's becomes
                // its purchase account.
                if (isCustomer)
                {
                    contact.default_sales_ledger_account_id = ConvertHelper.GetLedgerAccountId(item.DefaultAccountNo);

                    // If the account cannot be made visible for sales journals, the id is cleared
                    // so the contact does not point at an unusable account.
                    if (!BelviVanImportHelper.SetNominalAccountVisible(Entity, contact.default_sales_ledger_account_id, BelviVanImportHelper.JournalVisiblity.Sales))
                    {
                        contact.default_sales_ledger_account_id = null;
                    }
                }
                else
                {
                    contact.default_purchase_ledger_account_id = ConvertHelper.GetLedgerAccountId(item.DefaultAccountNo);

                    // The same rule as the sales case, applied to purchase journals.
                    if (!BelviVanImportHelper.SetNominalAccountVisible(Entity, contact.default_purchase_ledger_account_id, BelviVanImportHelper.JournalVisiblity.Purchase))
                    {
                        contact.default_purchase_ledger_account_id = null;
                    }
                }
            }

            // On a freshly built contact this is always null, so a new list is created each time.
            if (contact.addresses == null)
            {
                contact.addresses = new List<Address>();
            }

            // The address id combines the address prefix, the contact-type prefix and the source
            // id. "CA" is passed as the fallback country code.
            var address = new Address
            {
                id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.Address, BelviVanImportHelper.GetDataPrefixContactType(item.ContactType), item.Id.ToString()),
                is_main_address = true,
                address_line_1 = BelviVanImportHelper.GetNonEmpty(item.Street1),
                address_line_2 = BelviVanImportHelper.GetNonEmpty(item.Street2),
                city = BelviVanImportHelper.GetNonEmpty(item.City),
                postal_code = BelviVanImportHelper.GetNonEmpty(item.PostalZip),
                region = AddressRegion.GetProvince(item.ProvState, item.GetIdentifiableInfo()),
                country_id = BelviVanImportHelper.GetNonEmpty(BelviVanImportHelper.GetTwoLetterCountryCode(item.Country, item.GetIdentifiableInfo(), @"CA"))
            };

            // The region is normalised first, and the country is then derived from that region, so
            // the province can override the country read from the address.
            var region = address.region;
            var country_id = address.country_id;
            region = ConvertHelper.CheckValidRegionCode(region);
            country_id = ConvertHelper.CheckCountryByProvince(region, country_id);

            // Applies to Canadian addresses, or to addresses with no country. When the region is
            // not a valid Canadian code, region and country are both replaced with those of the
            // business address, so the pair stays consistent.
            if (string.IsNullOrEmpty(country_id) ||
                string.Equals(country_id, @"CA"))
            {
                if (!BelviVanImportHelper.IsValidCanadianRegionCode(region))
                {
                    region = Entity.business_address.county;
                    country_id = Entity.business_address.country;
                }
            }

            address.region = region;
            address.country_id = country_id;            
                                    
            // If the contact name is empty, the placeholder resource string is used instead.
            address.name = BelviVanImportHelper.GetNonEmpty(item.ContactName);

            #region Contact Person

            // The address type is chosen from the contact type, the same way as the contact
            // person's type below.
            address.address_type_id = BelviVanImportHelper.GetAddressTypeByContactType(item.ContactType);
            if (string.IsNullOrEmpty(address.name))
            {
                address.name = ResourceUtil.GetString(@"#OneTime_MainContact#");
            }

            if (address.contact_persons == null)
            {
                address.contact_persons = new List<ContactPerson>();
            }

            // The contact person's id uses the same source id and type prefix as the address.
            // Phone1 becomes the telephone and Phone2 the mobile.
            var contactPerson = new ContactPerson
            {
                id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.ContactPerson, BelviVanImportHelper.GetDataPrefixContactType(item.ContactType), item.Id.ToString()),
                is_main_contact = true,
                contact_person_type_ids = new[] { BelviVanImportHelper.GetAddressTypeByContactType(item.ContactType) },
                name = BelviVanImportHelper.GetNonEmpty(item.ContactName),
                telephone = BelviVanImportHelper.GetNonEmpty(item.Phone1),
                mobile = BelviVanImportHelper.GetNonEmpty(item.Phone2),
                email = BelviVanImportHelper.GetNonEmpty(item.Email),
                fax = BelviVanImportHelper.GetNonEmpty(item.Fax)
            };

            if (string.IsNullOrEmpty(contactPerson.name))
            {
                contactPerson.name = ResourceUtil.GetString(@"#OneTime_MainContact#");
            }

            // Each child is validated before its parent, and every check passes contact.id so that
            // errors can be traced to this contact.
            Validate(contactPerson, contact.id);

            address.contact_persons.Add(contactPerson);

            #endregion

            Validate(address, contact.id);

            contact.addresses.Add(address);

            // This sets the type again, upper-cased as it was set earlier.
            contact.contact_type_ids = new[] { item.ContactType.ToUpper() };
            // Notes are copied as they are, without the GetNonEmpty treatment used for the other
            // text fields.
            contact.notes = item.Memo;

            Validate(contact, contact.id);

            // The contact is only buffered here; it is added to Entity in SaveEntity.
            _contactList.Add(contact);

            // An opening balance is built for every contact, even one whose balance is zero.
            var contactOpeningBalance = GetContactOpeningBalance(item);
            if (isCustomer)
            {
                // Created here so that SaveEntity's Add calls find a list.
                if (Entity.business.customer_opening_balances == null)
                {
                    Entity.business.customer_opening_balances = new List<ContactOpeningBalances>();
                }

                _customerOpeningBalanceList.Add(contactOpeningBalance);
            }
            else
            {
                if (Entity.business.supplier_opening_balances == null)
                {
                    Entity.business.supplier_opening_balances = new List<ContactOpeningBalances>();
                }

                // Supplier balances go only to the supplier list, which keeps the two ledgers
                // separate.
                _supplierOpeningBalanceList.Add(contactOpeningBalance);
            }

            return true;
        }

        /// <see cref="ImportEntityBase.SaveEntity"/>
        protected override void SaveEntity(ISourceEntity source)
        {
            // The buffered items are appended in the order ProcessEntity added them.
            if (_contactList != null)
            {
                foreach (Contact contact in _contactList)
                {
                    Entity.business.contacts.Add(contact);
                }
            }

            if (_customerOpeningBalanceList != null)
            {
                foreach (ContactOpeningBalances item in _customerOpeningBalanceList)
                {
                    // This target list exists whenever a customer balance was buffered, because
                    // ProcessEntity creates it first.
                    Entity.business.customer_opening_balances.Add(item);
                }
            }

            if (_supplierOpeningBalanceList != null)
            {
                foreach (ContactOpeningBalances item in _supplierOpeningBalanceList)
                {
                    Entity.business.supplier_opening_balances.Add(item);
                }
            }
        }

        #endregion

        #region Private Methods

        /// <summary>
        /// Builds one opening balance per contact. contact_id and reference hold the same value,
        /// made from the contact-type prefix and the source id, and the balance's own id adds the
        /// opening-balance prefix.
        /// </summary>
        private ContactOpeningBalances GetContactOpeningBalance(S50Contact data)
        {
            var balance = new ContactOpeningBalances
            {
                id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.DataPrefix.ContactOpeningBalance, BelviVanImportHelper.GetDataPrefixContactType(data.ContactType), data.Id.ToString()),
                contact_id = BelviVanImportHelper.GetItemId(BelviVanImportHelper.GetDataPrefixContactType(data.ContactType), data.Id.ToString()),
                reference = BelviVanImportHelper.GetItemId(BelviVanImportHelper.GetDataPrefixContactType(data.ContactType), data.Id.ToString())
            };

            // The source balance is applied through the helper rather than assigned directly.
            BelviVanImportHelper.IncreaseContactOpeningBalance(balance, data.Balance);

            // Every contact balance gets the single date that the helper returns.
            balance.date = BelviVanImportHelper.GetOpeningBalanceDate();

            return balance;
        }

        #endregion
    }
}
