/*
 * Groups the transfer lookups by kind. It derives one version for the whole set from the item with
 * the highest VersionAsInt across all six lists. Both version properties are computed on every
 * read from a combined list that is built once.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace OfflineDb.TransferObjects.Lookups
{
    public class LookupsModel
    {
        /// <summary>
        /// Filled on the first version read and never rebuilt. All six lists must be set by then,
        /// because AddRange throws on a null list, and later list changes are not seen.
        /// </summary>
        List<LookupBaseModel> _allItems;

        public IList<AppointmentStatusModel> AppointmentStatuses { get; set; }
        public IList<ContentTypeModel> ContentTypes { get; set; }
        public IList<DocumentationCategoryModel> DocumentationCategories { get; set; }
        public IList<MailTypeModel> MailTypes { get; set; }
        public IList<PhoneTypeModel> PhoneTypes { get; set; }
        public IList<ResourceTypeModel> ResourceTypes { get; set; }

        public byte[] Version => GetVersion();
        public long VersionAsInt => GetVersionAsInt();

        void EnsureAllItems()
        {
            if (_allItems == null)
            {
                _allItems = new List<LookupBaseModel>();
                _allItems.AddRange(AppointmentStatuses);
                _allItems.AddRange(ContentTypes);
                _allItems.AddRange(DocumentationCategories);
                _allItems.AddRange(MailTypes);
                _allItems.AddRange(PhoneTypes);
                _allItems.AddRange(ResourceTypes);
            }
        }

        public long GetVersionAsInt()
        {
            EnsureAllItems();

            // When every list is empty, the version number is 0.
            if (!_allItems.Any())
            {
                return 0;
            }

            return _allItems.Max(y => y.VersionAsInt);
        }

        public byte[] GetVersion()
        {
            EnsureAllItems();

            if (!_allItems.Any())
            {
                // An empty set gives the UTF-8 bytes of the text "0", not an empty array.
                return Encoding.UTF8.GetBytes("0");
            }

            var maxVersion = _allItems.Max(y => y.VersionAsInt);

            // A tie goes to the first item in list order, with appointment statuses first. For
            // example, a status and a mail type both at 7 return the status's bytes.
            var maxVersionItem = _allItems.Where(x => x.VersionAsInt == maxVersion).First();

            return maxVersionItem.Version;
        }
    }
}
