/*
 * Stores named values in groups (Gruppe plus Name, holding Wert), each stamped with the current
 * login and time. Besides plain reads, upserts and deletes, IsActiveClient uses one such row as a
 * lease shared between clients. A client identified by a GUID keeps the lease by calling again
 * within timeout seconds. Other clients get false until the lease goes stale and they take it
 * over. A reserved GUID stored in the row makes every caller throw SyncStoppedException. Each
 * method opens and disposes its own context, so nothing is tracked between calls.
 */
using System.Collections.Generic;
using System.Linq;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using TelteVex.Exceptions;

namespace TelteVex.Repositories
{
    public class AuswahlRepository : BaseRepository, IAuswahlRepository
    {
        /// <summary>
        /// Login whose Id CreateOrUpdate writes into AnmeldungId on every saved row.
        /// </summary>
        private readonly Anmeldung _anmeldung;

        public AuswahlRepository(Anmeldung anmeldung)
        {
            _anmeldung = anmeldung;
        }

        public void CreateOrUpdate(Auswahl auswahl)
        {
            using (var context = GetContext())
            {
                auswahl.AnmeldungId = _anmeldung.Id;
                // The row is found by Id, or failing that by Gruppe and Name. SingleOrDefault
                // throws if several rows match, before any transaction starts.
                var entity = context.Auswahl.SingleOrDefault(item => item.Id == auswahl.Id);
                if (entity == null)
                {
                    entity = context.Auswahl.SingleOrDefault(
                        item => item.Gruppe == auswahl.Gruppe && item.Name == auswahl.Name);
                }
                using (var transaction = context.Database.BeginTransaction())
                {
                    try
                    {
                        auswahl.Timestamp = System.DateTime.Now;
                        if (entity != null)
                        {
                            // Copying the found key onto the incoming object keeps SetValues from
                            // writing a different Id. A match by name therefore updates that row
                            // rather than adding a second one.
                            auswahl.Id = entity.Id;
                            context.Entry(entity).CurrentValues.SetValues(auswahl);
                            // Marking the entity Modified makes SaveChanges write every column,
                            // not only the ones that differ.
                            context.Entry(entity).State = System.Data.Entity.EntityState.Modified;
                        }
                        else
                        {
                            context.Auswahl.Add(auswahl);
                        }
                        context.SaveChanges();
                        transaction.Commit();
                    }
                    catch (System.Exception)
                    {
                        // The insert or update is rolled back and the exception is passed on to
                        // the caller.
                        transaction.Rollback();
                        throw;
                    }
                }
            }
        }

        public void DeleteByName(string gruppe, string name)
        {
            using (DataContext context = GetContext())
            {
                // Every matching row is marked Deleted and removed in one SaveChanges. When
                // nothing matches, SaveChanges has nothing to write.
                foreach (var item in context.Auswahl.Where(item => item.Gruppe == gruppe && item.Name == name))
                {
                    context.Entry(item).State = System.Data.Entity.EntityState.Deleted;
                }
                context.SaveChanges();
            }
        }

        public Auswahl GetByName(string gruppe, string name)
        {
            using (DataContext context = GetContext())
            {
                return context.Auswahl.Where(auswahl => auswahl.Gruppe == gruppe && auswahl.Name == name).FirstOrDefault();
            }
        }

        public List<Auswahl> GetByNames(string gruppe, List<string> names)
        {
            using (DataContext context = GetContext())
            {
                // The names list becomes an IN condition in SQL. An empty list returns no rows.
                return context.Auswahl.Where(
                    (auswahl) => auswahl.Gruppe == gruppe && names.Contains(auswahl.Name)
                    ).ToList();
            }
        }

        public string GetWertByName(string gruppe, string name)
        {
            using (DataContext context = GetContext())
            {
                List<Auswahl> list = context.Auswahl.Where(
                    (auswahl) => auswahl.Gruppe == gruppe && auswahl.Name == name
                    ).OrderBy((auswahl) => auswahl.Folge).ToList();
                // Wert is returned only when exactly one row matches. No match or several matches
                // yield string.Empty.
                if ((list != null) && (list.Count == 1))
                {
                    return list.First().Wert;
                }
            }
            return string.Empty;
        }

        public bool IsActiveClient(string gruppe, string name, int timeout, System.Guid id)
        {
            using (DataContext context = GetContext())
            {
                using (var transaction = context.Database.BeginTransaction())
                {
                    try
                    {
                        // The lowest-Id row for the group and name serves as the lease record.
                        Auswahl auswahl = context.Auswahl.
                            Where((item) => item.Gruppe == gruppe && item.Name == name).
                            OrderBy((item) => item.Id).
                            FirstOrDefault();
                        // Nicht vorhanden anlegen
                        if (auswahl == null)
                        {
                            // The first caller creates the row with its own GUID but still gets
                            // false. Only a later call can return true.
                            auswahl = new Auswahl(gruppe, name, id.ToString());
                            auswahl.Timestamp = System.DateTime.Now;
                            context.Auswahl.Add(auswahl);
                            context.SaveChanges();
                            transaction.Commit();
                            return false;
                        }
                        // GUID auf deaktivieren
                        if (auswahl.Wert != null && auswahl.Wert != string.Empty)
                        {
                            // A Wert that is not a GUID throws FormatException here. That
                            // exception is caught below, rolled back, and the method returns
                            // false.
                            if (System.Guid.Parse(auswahl.Wert).Equals(new System.Guid("FFFFFFFFFFFFFFFFFFFFFFFFFFFFFFFF")))
                            {
                                throw new SyncStoppedException();
                            }
                        }
                        // Nicht vorhanden oder lange nicht mehr aktiv
                        if (auswahl.Wert == null || auswahl.Wert == string.Empty || 
                            System.DateTime.Now.Subtract(auswahl.Timestamp).TotalSeconds > timeout)
                        {
                            // Aktiv setzen
                            auswahl.Wert = id.ToString();
                            // Reached when Wert is empty or older than timeout, e.g. timeout 60
                            // with a stamp 90 seconds old. The row is taken over for id, yet this
                            // call returns false.
                            auswahl.Timestamp = System.DateTime.Now;
                            context.Entry(auswahl).State = System.Data.Entity.EntityState.Modified;
                            context.SaveChanges();
                            transaction.Commit();
                            return false;
                        }
                        // Eigener GUID
                        else if (auswahl.Wert == id.ToString())
                        {
                            // Timeout verlängern
                            auswahl.Timestamp = System.DateTime.Now;
                            context.Entry(auswahl).State = System.Data.Entity.EntityState.Modified;
                            context.SaveChanges();
                            transaction.Commit();
                            // The caller already holds the lease and is still within timeout, so
                            // refreshing the stamp renews it and the method returns true.
                            return true;
                        }
                        // Anderer GUID
                        else
                        {
                            // Another client holds a fresh lease, so nothing is written and the
                            // transaction is disposed uncommitted.
                            return false;
                        }
                    }
                    catch(SyncStoppedException)
                    {
                        // The stop signal is rolled back and rethrown so the caller sees it.
                        transaction.Rollback();
                        throw;
                    }
                    catch (System.Exception)
                    {
                        // Any other failure is rolled back and swallowed, and control falls
                        // through to return false.
                        transaction.Rollback();
                    }
                }
            }
            return false;
        }
    }
}
