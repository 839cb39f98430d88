/*
 * Registers an Excel worksheet function through Excel-DNA that returns the text "1".
 */
using ExcelDna.Integration;

namespace ValbeNor
{
    public class LBExcelFunctions
    {
        [ExcelFunction(Description = "Enter Fax Codes.", Category ="GalleVik Function")]
        public static string LB(string Faxcode)
        {
            // Faxcode is never read, so every call gives "1".
            return "1";
        }
    }
}
