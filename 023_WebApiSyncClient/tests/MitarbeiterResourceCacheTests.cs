using System;
using System.Collections.Generic;
using OfflineDb.Models;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using TelteVex.Services;
using Xunit;

namespace WebApiSyncClient.Tests
{
    public class MitarbeiterResourceCacheTests
    {
        /// <summary>
        /// Staff list of the service; counts the single lookups.
        /// </summary>
        private class MitarbeiterList : IMitarbeiterService
        {
            public List<Mitarbeiter> Items = new List<Mitarbeiter>();
            public int Lookups;

            public IList<Mitarbeiter> GetAllMitarbeiter() => Items;
            public Mitarbeiter GetMitarbeiterById(int id)
            {
                Lookups++;
                return Items.Find(item => item.Id == id);
            }

            public void CreateOrUpdateMitarbeiter(Mitarbeiter mitarbeiter) => throw new NotSupportedException();
            public void CreateOrUpdateResource(ResourceModel resource, bool initializing = false) => throw new NotSupportedException();
            public Mitarbeiter GetMitarbeiterByGuid(Guid id) => throw new NotSupportedException();
            public Mitarbeiter GetMitarbeiterByGuidOrKurz(Guid id, string kurz) => throw new NotSupportedException();
            public IList<Mitarbeiter> GetMitarbeiter(Modification modified = Modification.None) => throw new NotSupportedException();
            public Mitarbeiter GetMitarbeiterByResourceId(int id) => throw new NotSupportedException();
            public Mitarbeiter GetMitarbeiterByKurz(string kurz) => throw new NotSupportedException();
            public void InitializeMitarbeiter() => throw new NotSupportedException();
            public void ResetMitarbeiterModified(int resourceId) => throw new NotSupportedException();
            public void ResolveMitarbeiterError(Guid id) => throw new NotSupportedException();
            public void SetMitarbeiterModified(int id, Modification modified) => throw new NotSupportedException();
        }

        [Fact]
        public void ResourceIdsComeFromTheFilledCacheAndLaterLookups()
        {
            var service = new MitarbeiterList();
            service.Items.Add(new Mitarbeiter { Id = 1, ResourceId = 11, Name = "Meier" });
            var cache = new MitarbeiterResourceCache(service);
            service.Items.Add(new Mitarbeiter { Id = 2, ResourceId = 22, Name = "Schulz" });
            service.Items.Add(new Mitarbeiter { Id = 3, Name = "Ohne Ressource" });

            Assert.Equal(11, cache.GetResourceId(1));
            Assert.Equal(0, service.Lookups);
            Assert.Equal(22, cache.GetResourceId(2));
            Assert.Equal(22, cache.GetResourceId(2));
            Assert.Equal(1, service.Lookups);
            Assert.Null(cache.GetResourceId(3));
            Assert.True(cache.ContainsValue(22));
        }

        [Fact]
        public void NamesAreLookedUpOnceAndUnknownStaffGiveEmpty()
        {
            var service = new MitarbeiterList();
            service.Items.Add(new Mitarbeiter { Id = 1, ResourceId = 11, Name = "Meier" });
            var cache = new MitarbeiterResourceCache(service);

            Assert.Equal("Meier", cache.GetMitarbeiterName(1));
            Assert.Equal("Meier", cache.GetMitarbeiterName(1));
            Assert.Equal(1, service.Lookups);
            Assert.Equal(string.Empty, cache.GetMitarbeiterName(9));
        }
    }
}
