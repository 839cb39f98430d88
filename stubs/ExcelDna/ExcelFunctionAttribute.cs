// Stand-in for Excel-DNA's ExcelFunctionAttribute (ExcelDna.Integration): marks a public static method as an
// Excel worksheet function, with the description and category the function wizard shows.
using System;

namespace ExcelDna.Integration
{
    [AttributeUsage(AttributeTargets.Method)]
    public class ExcelFunctionAttribute : Attribute
    {
        public string Description { get; set; }
        public string Category { get; set; }
    }
}
