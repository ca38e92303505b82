/*
 * Caches task ids per Leistung id and fills the cache on demand. GetTaskId answers from the
 * dictionary or asks the Leistung service once and caches the result if the Leistung has a TaskId.
 * AddTask inserts or overwrites an entry, and RemoveTask drops an entry by its task id.
 */
using System.Collections.Generic;
using System.Linq;
using TelteVex.Services;

namespace WebApiSyncClient
{
    public class LeistungTaskCache
    {
        /// <summary>
        /// Created on first use by whichever method needs it.
        /// </summary>
        private Dictionary<int, int> _tasks;
        private ILeistungService _leistungService;
        public LeistungTaskCache(ILeistungService leistungService)
        {
            _leistungService = leistungService;
        }

        public void AddTask(int key, int value)
        {
            if (_tasks == null)
            {
                _tasks = new Dictionary<int, int>();
            }
            if (_tasks.ContainsKey(key))
            {
                _tasks[key] = value;
                return;
            }
            else
            {
                _tasks.Add(key, value);
            }
        }

        public int? GetTaskId(int id)
        {
            if (_tasks == null)
            {
                _tasks = new Dictionary<int, int>();
            }
            if (_tasks.ContainsKey(id))
            {
                return _tasks[id];
            }
            // A Leistung that is not found or has no TaskId is not cached, so every later lookup
            // of that id queries the service again.
            TelteVex.DataAccess.Entities.Leistung leistung = _leistungService.GetLeistungById(id);
            if (leistung != null && leistung.TaskId.HasValue)
            {
                AddTask(leistung.Id, leistung.TaskId.Value);
                return leistung.TaskId.Value;
            }
            return null;
        }

        public void RemoveTask(int value)
        {
            if (_tasks != null)
            {
                // Searches by value, so if several Leistungen share a task id, only the first
                // entry found is removed.
                KeyValuePair<int, int> kvp = _tasks.FirstOrDefault(item => item.Value == value);
                _tasks.Remove(kvp.Key);
            }
        }

        private void FillTasks()
        {
            _leistungService.GetAllLeistungen().ToList().ForEach(item =>
            {
                if (item.TaskId.HasValue)
                {
                    this.AddTask(item.Id, item.TaskId.Value);
                }
            });
        }
    }
}
