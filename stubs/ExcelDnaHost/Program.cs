// Example host that plays Excel-DNA's part (Excel and Excel-DNA can't be had here): it loads the add-in
// assembly, registers its public static methods marked [ExcelFunction] as worksheet functions, calls the one
// named on the command line with the arguments given there and prints what it returns.
// Usage: ExcelDnaHost.exe <add-in assembly> <function> [argument ...]
using System;
using System.Linq;
using System.Reflection;
using ExcelDna.Integration;

namespace ExcelDnaHost
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            if (args.Length < 2)
            {
                Console.Error.WriteLine("usage: ExcelDnaHost.exe <add-in assembly> <function> [argument ...]");
                return 2;
            }
            var functions = Assembly.LoadFrom(args[0]).GetExportedTypes()
                .SelectMany(t => t.GetMethods(BindingFlags.Public | BindingFlags.Static))
                .Where(m => m.IsDefined(typeof(ExcelFunctionAttribute), false))
                .ToDictionary(m => m.Name, StringComparer.OrdinalIgnoreCase);
            foreach (var f in functions.Values)
            {
                var a = f.GetCustomAttribute<ExcelFunctionAttribute>();
                Console.WriteLine("registered {0} ({1}): {2}", f.Name, a.Category, a.Description);
            }

            MethodInfo function;
            if (!functions.TryGetValue(args[1], out function))
            {
                Console.Error.WriteLine("#NAME? no worksheet function " + args[1]);
                return 1;
            }
            var values = args.Skip(2).ToArray();
            var parameters = function.GetParameters();
            var arguments = parameters.Select((p, i) => Convert.ChangeType(values[i], p.ParameterType)).ToArray();
            var result = function.Invoke(null, arguments);
            Console.WriteLine("={0}({1}) -> {2}", function.Name, string.Join(",", values.Select(v => "\"" + v + "\"")), result);
            return 0;
        }
    }
}
