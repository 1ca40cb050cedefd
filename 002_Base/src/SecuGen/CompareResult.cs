/*
 * Outcome codes for a comparison, with error values starting at 100.
 */
namespace SecuGen
{
    public enum CompareResult
    {
        Successfull = 0,
        NotSuccessfull = 1,
        QUALITY_TO_LOW = 2,
        ERROR_UNKNOWN = 100,
        ERROR_MatchTemplate = 101,
        ERROR_GetMatchingScore = 102
    }

}
