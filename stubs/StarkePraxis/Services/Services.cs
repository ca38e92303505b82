// Stand-in for the services of the practice software "Starke Praxis" over its repositories.
using StarkePraxis.DataAccess.Entities;
using StarkePraxis.Repositories;

namespace StarkePraxis.Services
{
    public interface IPatientService
    {
        int GetMaxNr();
        void CreateOrUpdatePatient(Patient patient);
        bool IsPatientDeleteable(Patient patient);
    }

    public class PatientService : IPatientService
    {
        private readonly PatientRepository _patientRepository;
        private readonly RezeptRepository _rezeptRepository;
        private readonly RezmemoRepository _rezmemoRepository;

        public PatientService(PatientRepository patientRepository, RezeptRepository rezeptRepository, RezmemoRepository rezmemoRepository)
        {
            _patientRepository = patientRepository;
            _rezeptRepository = rezeptRepository;
            _rezmemoRepository = rezmemoRepository;
        }

        public int GetMaxNr()
        {
            return _patientRepository.GetMaxNr();
        }

        public void CreateOrUpdatePatient(Patient patient)
        {
            _patientRepository.CreateOrUpdate(patient);
        }

        /// <summary>
        /// True for the patient of this name and birth date when no prescription or memo refers
        /// to it.
        /// </summary>
        public bool IsPatientDeleteable(Patient patient)
        {
            var nr = _patientRepository.GetNr(patient.Name, patient.Geburtsdatum);
            return nr.HasValue && _rezeptRepository.CountByPatient(nr.Value) == 0 && _rezmemoRepository.CountByPatient(nr.Value) == 0;
        }
    }

    public interface IRezeptService
    {
    }

    public class RezeptService : IRezeptService
    {
        private readonly RezeptRepository _rezeptRepository;

        public RezeptService(RezeptRepository rezeptRepository)
        {
            _rezeptRepository = rezeptRepository;
        }
    }

    public class MandantService
    {
        private readonly MandantRepository _mandantRepository;

        public MandantService(MandantRepository mandantRepository)
        {
            _mandantRepository = mandantRepository;
        }

        public Mandant GetMandantByIK(string ik)
        {
            return _mandantRepository.GetByIK(ik);
        }
    }
}
