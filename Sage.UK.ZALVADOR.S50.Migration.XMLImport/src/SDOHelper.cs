/*
 * Reads and writes named fields on SDO COM objects, and calls their Add method, through late
 * binding. Read and Write look up the Fields property by reflection, index it by field name and
 * get or set its Value.
 */
using System.Reflection;

namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    /// <summary>
    /// Simplified interface to SDO COM
    /// </summary>
    public static class SDOHelper
    {
        public static void Write(dynamic _object, string fname, dynamic value)
        {
            // The Fields lookup goes through InvokeMember, but Item and Value are bound
            // dynamically, so an unknown field name fails only at run time.
            _object.GetType().InvokeMember("Fields", System.Reflection.BindingFlags.GetProperty, null, _object, null).Item(fname).Value = value;
        }

        public static dynamic Read(dynamic _object, string fname)
        {
            return _object.GetType().InvokeMember("Fields", System.Reflection.BindingFlags.GetProperty, null, _object, null).Item(fname).Value;
        }

        public static dynamic Add(dynamic _object)
        {
            // Add is invoked with no arguments, and its result is returned unchanged.
            return _object.GetType().InvokeMember("Add", System.Reflection.BindingFlags.InvokeMethod, null, _object, null);
        }

    }
}
