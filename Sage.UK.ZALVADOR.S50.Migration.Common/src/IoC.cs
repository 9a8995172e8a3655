/*
 * Holds one shared Ninject StandardKernel in a public static field, which is null until assigned.
 */
using Ninject;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public static class IoC
        {
        public static StandardKernel Kernel;
        }
    }
