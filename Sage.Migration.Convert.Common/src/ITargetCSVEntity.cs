namespace Sage.Migration.Convert.Common
{
    /// <summary>
    /// Interface for all mock entites
    /// </summary>
    public interface ITargetCsvEntity
    {
         /// <summary>
         /// Returns the whole heading line, so its column order must match ToCSV.
         /// </summary>
         string CSVHeadings();

         /// <summary>
         /// Returns one whole value line, with columns aligned to CSVHeadings.
         /// </summary>
         string ToCSV();
    }
}
