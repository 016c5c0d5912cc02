/*
 * Releases a COM object's runtime wrapper, ignoring errors, then always calls GCwrap.Collect.
 */
using System;
using UtilityClasses;

namespace CommonClasses
{
    public static class StaticMethods
    {
        public static void ReleaseObject(object obj)
        {
            try
            {
                System.Runtime.InteropServices.Marshal.ReleaseComObject(obj);
                // This clears only the local parameter; callers must null their own reference.
                obj = null;
            }
            catch (Exception ex)
            {
                obj = null;
            }
            finally
            {
                GCwrap.Collect();
            }
        }
    }
}
