using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;

namespace Sage.Migration.Convert.S50_CA_To_PELRERA_CA
{
    /// <summary>
    /// Display texts of this converter, looked up in the string table on each read so they follow
    /// the culture set in SetCulture.
    /// </summary>
    public static class SAGE50
    {
        public static string Sage50CA__SBC_Payroll_Description
        {
            get { return ResourceUtil.GetString("Sage50CA__SBC_Payroll_Description"); }
        }
    }
}
