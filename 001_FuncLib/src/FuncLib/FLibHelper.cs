/*
 * Returns the folder of the assembly holding this code, by cutting the module's file name out of
 * its full path and dropping a trailing backslash.
 */
using System;
using System.Reflection;

namespace FuncLib
{
    internal static class FLibHelper
    {

        #region From Wrapper


        /// <summary>
        /// Returns the directory of the currently executing .exe
        /// </summary>
        public static string GetCurrentDirectory()
        {
            // For example, "C:\App\FuncLib.dll" becomes "C:\App\".
            string dir = Assembly.GetExecutingAssembly().Location.Replace(Assembly.GetExecutingAssembly().ManifestModule.Name, "");
            // This turns "C:\App\" into "C:\App".
            if (dir.EndsWith("\\"))
                dir = dir.Substring(0, (dir.Length - 1));
            return dir;
        }

        #endregion


    }

}
