/*
 * Detects once per process whether the NUnit framework assembly is loaded, so configuration code
 * can change behaviour under tests.
 */
using System;
using System.Reflection;

internal static class UnitTestDetector
{
    private static readonly bool RunningFromNUnit;

    static UnitTestDetector()
    {
        // Only assemblies already loaded when the static constructor runs are checked; one loaded
        // later is not seen.
        foreach (Assembly assembly in AppDomain.CurrentDomain.GetAssemblies())
        {
            // The case-insensitive prefix test on the full name matches "nunit.framework" whatever
            // version follows.
            if (assembly.FullName.ToLowerInvariant().StartsWith("nunit.framework"))
            {
                RunningFromNUnit = true;
                return;
            }
        }
    }

    public static bool IsRunningFromNUnit
    {
        get { return RunningFromNUnit; }
    }
}
