/*
 * Two enums listing media kinds and referenced record kinds, each numbered from zero.
 */
namespace ComplianceMaintenance
{
    public enum PicRecTypes
    {
        Picture,
        Recording,
        UnitOrCommonArea
    }
    public enum PicRecRefTypes
    {
        Violation,
        MaintenanceProblem,
        Unit,
        CommonArea
    }
}
