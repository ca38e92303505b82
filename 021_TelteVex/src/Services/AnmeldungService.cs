/*
 * Logs a user in by short name and password and returns their Anmeldung, or null when the user is
 * unknown or the password check fails.
 */
using TelteVex.DataAccess.Entities;
using TelteVex.Repositories;

namespace TelteVex.Services
{
  public class AnmeldungService : IAnmeldungService
  {
    readonly IAnmeldungRepository _repository;

    readonly IBenutzerService _benutzerService;

    public AnmeldungService(IAnmeldungRepository repository, IBenutzerService benutzerService)
    {
      _repository = repository;
      _benutzerService = benutzerService;
    }

    public Anmeldung Login(string kurz, string passwort)
    {
      Anmeldung result = null;

      var benutzer = _benutzerService.GetByKurz(kurz);
      if (benutzer != null && _benutzerService.CheckPasswort(benutzer, passwort))
      {
        // Eindeutig users lose all earlier Anmeldungen and always get a new one; others reuse
        // their last one and get a new one only when none exists.
        if (benutzer.Eindeutig)
        {
          _repository.DeleteByBenutzer(benutzer);    
        }
        else
        {
          result = _repository.GetLastByBenutzer(benutzer);
        }
        if (result == null)
        {
          result = _repository.Create(benutzer);
        }
      }

      return result;
    }
  }
}
