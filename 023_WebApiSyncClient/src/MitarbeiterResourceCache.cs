/*
 * Maps Mitarbeiter ids to resource ids and to names. The constructor loads every Mitarbeiter that
 * has a resource id, while names are fetched only on request. Lookups answer from the dictionaries
 * and otherwise make one service query per id, caching only what is found. RemoveResource and
 * ContainsValue work on resource ids, not on Mitarbeiter keys.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using TelteVex.Services;

namespace WebApiSyncClient
{
    public class MitarbeiterResourceCache
    {
        /// <summary>
        /// Key is the Mitarbeiter id and value is the resource id.
        /// </summary>
        private Dictionary<int, int> _resources;
        private Dictionary<int, string> _mitarbeiter;
        private IMitarbeiterService _mitarbeiterService;
        public MitarbeiterResourceCache(IMitarbeiterService mitarbeiterService)
        {
            _mitarbeiterService = mitarbeiterService;
            // Filling in the constructor means each new cache queries all Mitarbeiter once.
            FillResources();
        }

        public void AddResource(int key, int value)
        {
            if (_resources == null)
            {
                _resources = new Dictionary<int, int>();
            }
            if (_resources.ContainsKey(key))
            {
                _resources[key] = value;
                return;
            }
            else
            {
                _resources.Add(key, value);
            }
        }

        /// <summary>
        /// True when some Mitarbeiter maps to the given resource id; false while no entries exist.
        /// </summary>
        public bool ContainsValue(int value)
        {
            return _resources != null && _resources.ContainsValue(value);
        }

        public string GetMitarbeiterName(int id)
        {
            if (_mitarbeiter == null)
            {
                _mitarbeiter = new Dictionary<int, string>();
            }
            if (_mitarbeiter.ContainsKey(id))
            {
                return _mitarbeiter[id];
            }
            TelteVex.DataAccess.Entities.Mitarbeiter mitarbeiter = _mitarbeiterService.GetMitarbeiterById(id);
            if (mitarbeiter != null)
            {
                _mitarbeiter.Add(id, mitarbeiter.Name);
                return mitarbeiter.Name;
            }
            // An unknown id returns an empty string and is not cached, so the next call queries
            // the service again.
            return String.Empty;
        }
        public int? GetResourceId(int id)
        {
            if (_resources == null)
            {
                _resources = new Dictionary<int, int>();
            }
            if (_resources.ContainsKey(id))
            {
                return _resources[id];
            }
            TelteVex.DataAccess.Entities.Mitarbeiter m = _mitarbeiterService.GetMitarbeiterById(id);
            if (m != null && m.ResourceId.HasValue)
            {
                _resources.Add(m.Id, m.ResourceId.Value);
                return m.ResourceId.Value;
            }
            return null;
        }

        public void RemoveResource(int value)
        {
            if (_resources != null)
            {
                // Removes the first entry whose resource id matches; any other Mitarbeiter mapped
                // to the same resource id keeps its entry.
                KeyValuePair<int, int> kvp = _resources.FirstOrDefault(item => item.Value == value);
                _resources.Remove(kvp.Key);
            }
        }

        private void FillResources()
        {
            _mitarbeiterService.GetAllMitarbeiter().ToList().ForEach(item =>
            {
                if (item.ResourceId.HasValue)
                {
                    this.AddResource(item.Id, item.ResourceId.Value);
                }
            });
        }
    }
}
