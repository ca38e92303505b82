/*
 * Documentation category lookup, carrying only what LookupBaseModel has.
 */
namespace OfflineDb.TransferObjects.Lookups
{
    public class DocumentationCategoryModel : LookupBaseModel
    {
    }
}
