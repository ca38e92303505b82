using OfflineDb;
using OfflineDb.Models;
using OfflineDb.Services;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using TelteVex.Services;
using System;
using System.Collections.Generic;
using System.Linq;
using WebApiSyncClient.Exceptions;
using WebApiSyncClient.Services;

namespace WebApiSyncClient
{
   public class ResourceController
   {
      private IMitarbeiterService _mitarbeiterService;
      private ISyncService _syncService;
      private IAuswahlService _auswahlService;
      private MitarbeiterResourceCache _cache;
      private IErrorLogService _errorLogService;
      private ActiveRefresher _refresher;
      private Auswahl _maxResourceVersion;
      private Auswahl _maxUserVersion;

      public delegate void SyncProgressEventHandler(int count, int total, string syncStep);
      public event SyncProgressEventHandler SyncProgressChanged;

      public delegate void ReloadAppointmentsHandler(Mitarbeiter mitarbeiter);
      /// <summary>
      /// Wenn Res./User mit dem Terminteiml verknüpft wird, müssen evtl. Termine
      /// geladen/bereinigt werden.
      /// </summary>
      public event ReloadAppointmentsHandler ReloadAppointments;

      public ResourceController(IMitarbeiterService mitarbeiterService,
         ISyncService syncService, 
         IAuswahlService auswahlService,
         IErrorLogService errorLogService,
         MitarbeiterResourceCache cache,
         ActiveRefresher refresher)
      {
         _mitarbeiterService = mitarbeiterService;
         _syncService = syncService;
         _auswahlService = auswahlService;
         _errorLogService = errorLogService;
         _cache = cache;
         _refresher = refresher;
      }

      public void Initialize()
      {
         // Mitarbeiter aus dem Terminteam prüfen und ggf. nachtragen
         _mitarbeiterService.InitializeMitarbeiter();

         SyncUsers(true);
         SyncResources(false, true);
      }

      public void SyncResources(bool force = false, bool initializing = false)
      {
         List<ResourceModel> resources = new List<ResourceModel>();
         var mitarbeiter = _mitarbeiterService.GetMitarbeiter(Modification.Add);
         if (mitarbeiter != null && mitarbeiter.Count > 0)
         {
            int count = mitarbeiter.Count;
            foreach (Mitarbeiter ma in mitarbeiter)
            {
               // Checked before every entry, so a refresher that reports inactive aborts the push
               // with InactiveException before anything is sent.
               if (!_refresher.RefreshActive())
               {
                  throw new InactiveException();
               }

               if (ma.Modified > 0)
               {
                  // The count passed in drops by one per modified entry, but the model builder
                  // does not use it.
                  ResourceModel res = GetResourceModelFromMitarbeiter(ma, count--);
                  resources.Add(res);
               }
            }
         }

         _maxResourceVersion = _auswahlService.GetAuswahlByName("WebApiSync", "MaxResourceVersion", "");
         if (resources.Count > 0 || force)
         {
            // Any pushed change or a forced run resets the stored version to empty, so the next
            // fetch asks the service for all resources rather than only those after the last
            // stored version.
            _maxResourceVersion.Wert = "";
         }

         List<ResourceModel> resourceList = null;
         List<UserModel> userList = null;

         if (resources.Count > 0)
         {
            // Pushes nothing itself; the collected resources are only compared against the full
            // list fetched from the service.
            resourceList = _syncService.SyncResources(_maxResourceVersion.Wert)
               .ToList();

            userList = _syncService.SyncUsers(null)
                 .ToList();

            // Keeps only resources that an active user points to through its ResourceId; a user
            // without a ResourceId never keeps a resource.
            resourceList = resourceList
               .Where(resource => userList.FirstOrDefault(user =>
               {
                  if (user.ResourceId.HasValue)
                  {
                     return user.ResourceId.Value == resource.Id && user.IsActive;
                  }
                  return false;
               }) != null)
               .ToList();
            foreach (var resource in resources)
            {
               // A local resource counts as confirmed when the service list holds the same GUID or
               // the same short name and it already has a server id above zero; otherwise its
               // error is resolved and its local link is removed.
               if (resourceList.FirstOrDefault(item => (item.ResourceId == resource.ResourceId || item.ShortName == resource.ShortName)) != null && resource.Id > 0)
               {
                  _mitarbeiterService.ResetMitarbeiterModified(resource.Id);
                  CheckResourceLink(resource, initializing);
               }
               else
               {
                  _mitarbeiterService.ResolveMitarbeiterError(resource.ResourceId);
                  RemoveResourceLink(resource);
               }
            }
         }
         else
         {
            resourceList = _syncService.SyncResources(_maxResourceVersion.Wert)
               .ToList();
         }

         if (resourceList?.Count > 0)
         {
            // Die Datenmenge bestimmt die nächste zu holende Versionsnummer.
            int i = resourceList.Count;
            // The highest VersionAsInt wins, not the last entry received; the version string of
            // that entry is stored as given.
            var maxResource = resourceList.OrderByDescending(resource => resource.VersionAsInt)
               .First();
            int count = 1;

            // Die zuletzt empfangene Version ist die max. Version. Die wird als Feld
            // im Repository gespeichert.
            _maxResourceVersion.Wert = maxResource.Version;

            // All users are fetched again (version null), because the user list from the earlier
            // branch is not present in every path.
            userList = _syncService.SyncUsers(null)
                 .ToList();
            // Hier müssen die Mitarbeiter ausgefiltert werden, die nicht mit einem User verknüpft sind.
            resourceList = resourceList
               .Where(resource => userList.FirstOrDefault(user =>
               {
                  if(user.ResourceId.HasValue)
                  {
                     return user.ResourceId.Value == resource.Id && user.IsActive;
                  }
                  return false;
               }) != null)
               .ToList();
            resourceList.ForEach(resource =>
               {
                  Console.WriteLine($"{resource.ShortName} geändert in Terminheld, {i--}");
                  // The total is the filtered count, so progress reaches count == total only for
                  // resources linked to an active user.
                  SyncProgressChanged?.Invoke(count++, resourceList.Count, "Mitarbeiter synchronisieren...");
                  StoreNewResource(resource, initializing);
               });

            // Die Auswahl wird erst am Schluss gespeichert, damit bei einem erneuten
            // Aufruf ab der letzten Abfrage neue Werte empfangen werden können.
            _auswahlService.CreateOrUpdateAuswahl(_maxResourceVersion);
         }
      }

      /// <summary>
      /// Users are stored before any resource pass, so StoreNewUser can mark linked staff as
      /// modified for the following resource push.
      /// </summary>
      public void SyncUsers(bool initializing = false)
      {
         _maxUserVersion = _auswahlService.GetAuswahlByName("WebApiSync", "MaxUserVersion", "");
         List<UserModel> users = _syncService.SyncUsers(_maxUserVersion.Wert);
         if (users?.Count > 0)
         {
            // Die Datenmenge bestimmt die nächste zu holende Versionsnummer.
            int i = users.Count;
            var maxUser = users.OrderByDescending(user => user.VersionAsInt)
               .First();
            int count = 1;

            // Die zuletzt empfangene Version ist die max. Version. Die wird als Feld
            // im Repository gespeichert.
            _maxUserVersion.Wert = maxUser.Version;

            users.ForEach(user =>
            {
               Console.WriteLine($"{user.Name} geändert in Terminheld, {i--}");
               StoreNewUser(user, initializing);
               // Progress fires after StoreNewUser, which may itself run a full resource sync, so
               // counts from both passes can interleave.
               SyncProgressChanged?.Invoke(count++, users.Count, "Mitarbeiter synchronisieren...");
            });

            // Die Auswahl wird erst am Schluss gespeichert, damit bei einem erneuten
            // Aufruf ab der letzten Abfrage neue Werte empfangen werden können.
            _auswahlService.CreateOrUpdateAuswahl(_maxUserVersion);
         }
      }

      /// <summary>
      /// Prüft, ob für das einommene Resource bereits ein Mitarbei existiert. Dabei wird zuerst 
      /// nach der GUID im Mitarbeiter (resource.ResourceId) gesucht, dann nach der Resource.Id, die
      /// dann aber exakt der Kurzname entsprechen muss.
      /// </summary>
      /// <param name="resource"></param>
      private void CheckResourceLink(ResourceModel resource, bool initializing = false)
      {
         // Matching by GUID comes first; the server id alone is accepted only if the short name
         // matches exactly.
         Mitarbeiter mitarbeiter = _mitarbeiterService.GetMitarbeiterByGuid(resource.ResourceId);
         if (mitarbeiter == null)
         {
            mitarbeiter = _mitarbeiterService.GetMitarbeiterByResourceId(resource.Id);
            if (mitarbeiter != null && mitarbeiter.Kurz == resource.ShortName)
            {
               mitarbeiter.MitarbeiterId = resource.ResourceId;
               _mitarbeiterService.CreateOrUpdateMitarbeiter(mitarbeiter);
               // Das Terminteam spielt bei Mitarbeitern keine Rolle, obwohl eine fachliche Prüfung
               // angebracht wäre. Wenn auf einem anderen Gerät ein Mitarbeiter gleichen Namens und Kürzels angelegt wurde,
               // stimmt sein Terminteam mit einiger Wahrscheinlichkeit nicht mit den aktuellen Terminteams überein.
               // Das Terminteam einfach übernehmen ist aus diesem Grund nicht möglich, sondern muss beim Upload berücksichtigt
               // werden.
               return;
            }

            // A server-id match with a different short name is discarded, so it falls into the
            // else branch and its cache entry is removed.
            mitarbeiter = null;
         }

         // Only staff with status "A" keep a cache link; any other status removes the resource
         // from the cache.
         if (mitarbeiter != null && mitarbeiter.Status == "A")
         {
            // An existing link is left untouched, so appointments are reloaded only when the link
            // is made for the first time.
            if (!mitarbeiter.ResourceId.HasValue)
            {
               mitarbeiter.MitarbeiterId = resource.ResourceId;
               mitarbeiter.ResourceId = resource.Id;
               _mitarbeiterService.CreateOrUpdateMitarbeiter(mitarbeiter);
               _cache.AddResource(mitarbeiter.Id, resource.Id);
               // During Initialize the reload is suppressed; appointments are expected to be
               // loaded as a whole afterwards.
               if (!initializing)
               {
                  ReloadAppointments?.Invoke(mitarbeiter);
               }
            }
         }
         else
         {
            _cache.RemoveResource(resource.Id);
         }
      }

      /// <summary>
      /// Erstellt das Objektmodell für die WebApi aus einem Mitarbeiter.
      /// </summary>
      /// <param name="mitarbeiter"></param>
      /// <returns></returns>
      private ResourceModel GetResourceModelFromMitarbeiter(Mitarbeiter mitarbeiter, int i)
      {
         ResourceModel resource = new ResourceModel();
         // Without a server id, Id keeps its default value; SyncResources then treats such an
         // entry as unconfirmed because Id is not above zero.
         if (mitarbeiter.ResourceId.HasValue)
         {
            resource.Id = mitarbeiter.ResourceId.Value;
         }
         resource.ResourceId = mitarbeiter.MitarbeiterId;
         resource.ShortName = mitarbeiter.Kurz;
         resource.Name = mitarbeiter.Name;
         resource.Description = mitarbeiter.Text;
         resource.DefaultDuration = mitarbeiter.Takt;

         return resource;
      }

      private void RemoveResourceLink(ResourceModel resource)
      {
         Mitarbeiter mitarbeiter = _mitarbeiterService.GetMitarbeiterByResourceId(resource.Id);
         if (mitarbeiter != null && mitarbeiter.ResourceId != null)
         {
            mitarbeiter.ResourceId = null;
            _mitarbeiterService.CreateOrUpdateMitarbeiter(mitarbeiter);
            _cache.RemoveResource(resource.Id);
         }
      }

      /// <summary>
      /// Legt einen neuen Mitarbeiter aus den Server-Daten heraus an oder aktualisiert einen vorhande.
      /// </summary>
      /// <param name="resource"></param>
      private void StoreNewResource(ResourceModel resource, bool initializing = false)
      {
         Console.WriteLine(resource.ShortName + " wird geändert in TelteVex");
         // The staff member is looked up before and after the update to detect whether
         // CreateOrUpdateResource created a new link.
         Mitarbeiter before = _mitarbeiterService.GetMitarbeiterByResourceId(resource.Id);

         _mitarbeiterService.CreateOrUpdateResource(resource, initializing);
         
         Mitarbeiter after = _mitarbeiterService.GetMitarbeiterByResourceId(resource.Id);

         // Im Cache muss auf jeden Fall dafür gesorgt werden, dass die Resource noch oder nicht verknüpft ist.
         if (after == null)
         {
            _cache.RemoveResource(resource.Id);
         }

         // Nur dann in den Cache aufnehmen, wenn vorher kein Mitarbeiter da war
         if (before == null && after != null)
         {
            _cache.AddResource(after.Id, resource.Id);
            if (!initializing)
            {
               // Damit können Termine nachgeladen werden, die absichtlich oder durch
               // ein Internetproblem nicht angelegt werden konnten. Das bezieht sich immer nur auf einzelne Mitarbeiter
               ReloadAppointments?.Invoke(after);
            }
         }
      }

      private void StoreNewUser(UserModel user, bool initializing = false)
      {
         Console.WriteLine(user.Name + " wird geändert in TelteVex");
         if (user.ResourceId.HasValue)
         {
            Mitarbeiter mitarbeiter = _mitarbeiterService.GetMitarbeiterByResourceId(user.ResourceId.Value);
            if(mitarbeiter != null)
            {
               _mitarbeiterService.SetMitarbeiterModified(mitarbeiter.Id, Modification.Update);
            }
            else
            {
               // An unknown resource id triggers a forced full resource sync, once per such user,
               // and that sync itself fetches all users again.
               SyncResources(true, initializing);
            }
         }
      }
   }
}
