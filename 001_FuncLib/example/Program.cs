using System;
using SQLFormatter.Wrapper;

namespace Example
{
    /// <summary>
    /// Loads the settings file beside the library, formats the SQL given as the first argument and prints it.
    /// </summary>
    internal static class Program
    {
        private static void Main(string[] args)
        {
            var formatter = new SQLFormat();
            formatter.LoadConfiguration();
            formatter.FormatSQLString(args.Length > 0 ? args[0] : Console.In.ReadToEnd());
            Console.WriteLine(formatter.GetFormattedSQLString());
        }
    }
}
