/*
 * Lists three XML placement modes plus an undefined one, each with a Description label.
 */
using System.ComponentModel;

namespace FuncLib
{
    enum FLibXMLModes
    {
        [Description("Append")]
        Append = 0,
        [Description("Insert After")]
        InsertAfter = 1,
        [Description("Insert Before")]
        InsertBefore = 2,
        /// <summary>
        /// Gets the implicit value 3, one past InsertBefore.
        /// </summary>
        [Description("Undefined")]
        UNDEFINED,
    }
}
