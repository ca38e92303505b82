/*
 * Patient data is exactly a ContactModel; this type adds no members.
 */
namespace OfflineDb.Models
{
    public class PatientModel : ContactModel
    {
    }
}
