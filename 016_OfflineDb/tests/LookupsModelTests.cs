/*
 * Tests the Version and VersionAsInt that LookupsModel computes across all its lookup lists.
 * Model() builds an instance with every list empty, so each test adds only the items it needs.
 */
using System.Collections.Generic;
using System.Text;
using OfflineDb.TransferObjects.Lookups;
using Xunit;

namespace OfflineDb.Tests
{
    public class LookupsModelTests
    {
        private static LookupsModel Model()
        {
            return new LookupsModel
            {
                AppointmentStatuses = new List<AppointmentStatusModel>(),
                ContentTypes = new List<ContentTypeModel>(),
                DocumentationCategories = new List<DocumentationCategoryModel>(),
                MailTypes = new List<MailTypeModel>(),
                PhoneTypes = new List<PhoneTypeModel>(),
                ResourceTypes = new List<ResourceTypeModel>()
            };
        }

        [Fact]
        public void Version_IsThatOfTheNewestItemOfAllLists()
        {
            var model = Model();
            // Across the lists the highest VersionAsInt is 9, in ResourceTypes. The model
            // therefore takes that item's bytes {2}, not the largest bytes {3}.
            model.MailTypes.Add(new MailTypeModel { Version = new byte[] { 1 }, VersionAsInt = 5 });
            model.ResourceTypes.Add(new ResourceTypeModel { Version = new byte[] { 2 }, VersionAsInt = 9 });
            model.AppointmentStatuses.Add(new AppointmentStatusModel { Version = new byte[] { 3 }, VersionAsInt = 7 });

            Assert.Equal(9, model.VersionAsInt);
            Assert.Equal(new byte[] { 2 }, model.Version);
        }

        [Fact]
        public void Version_OfEmptyListsIsZero()
        {
            var model = Model();

            // With no items anywhere, VersionAsInt is 0 and Version is the UTF-8 bytes of the text
            // "0", not an empty array.
            Assert.Equal(0, model.VersionAsInt);
            Assert.Equal(Encoding.UTF8.GetBytes("0"), model.Version);
        }
    }
}
