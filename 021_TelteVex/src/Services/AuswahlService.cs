/*
 * Passes Auswahl reads and writes, keyed by group and name, through to the repository, and adds
 * default values on two of the reads.
 */
using System;
using System.Collections.Generic;
using TelteVex.DataAccess.Entities;
using TelteVex.Repositories;

namespace TelteVex.Services
{
  public class AuswahlService : IAuswahlService
  {
    readonly IAuswahlRepository _repository;

    public AuswahlService(IAuswahlRepository repository)
    {
      _repository = repository;
    }

    public void CreateOrUpdateAuswahl(Auswahl auswahl)
    {
      _repository.CreateOrUpdate(auswahl);
    }

    public void DeleteAuswahlByName(string gruppe, string name)
    {
      _repository.DeleteByName(gruppe, name);
    }

    /// <summary>
    /// When nothing is stored, returns a new Auswahl built from the arguments, which is not saved
    /// here.
    /// </summary>
    public Auswahl GetAuswahlByName(string gruppe, string name, string wert = "")
    {
      var result = _repository.GetByName(gruppe, name);
      if (result == null)
      {
        result = new Auswahl(gruppe, name, wert);
      }
      return result;
    }

    public List<Auswahl> GetAuswahlByNames(string gruppe, List<string> names)
    {
      return _repository.GetByNames(gruppe, names);
    }

    /// <summary>
    /// Falls back to wert when the stored value is null or empty, e.g. an empty stored value with
    /// wert "1" returns "1".
    /// </summary>
    public string GetWertByName(string gruppe, string name, string wert = "")
    {
      var result = _repository.GetWertByName(gruppe, name);
      if (result != null && result != string.Empty)
      {
        return result;
      }
      return wert;
    }

    /// <summary>
    /// The timeout and id are passed unchanged to the repository, which gives the result.
    /// </summary>
    public bool IsActiveClient(string gruppe, string name, int timeout, Guid id)
    {
      return _repository.IsActiveClient(gruppe, name, timeout, id);
    }
  }
}
