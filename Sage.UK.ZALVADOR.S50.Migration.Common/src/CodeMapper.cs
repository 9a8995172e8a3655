namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    using System.Collections.Generic;
    using System.Linq;

    /// <summary>
    ///     A mapping from source codes to destination codes while ensuring no duplication
    /// </summary>
    public class CodeMapper : ICodeMapper
    {
        /// <summary>
        /// Picks the destination code for each source code the first time that source code is seen.
        /// </summary>
        private readonly IReferenceCodeGenerator _mappingStrategy;
        /// <summary>
        /// Keys are cleaned source codes and values are destination codes. Every value check scans
        /// the whole dictionary.
        /// </summary>
        private readonly Dictionary<string, string> _codeMapping;

        /// <summary>
        ///     Creates a new CodeMappper.
        /// </summary>
        /// <param name="mappingStrategy">An interface definining a strategy for mapping between supplied strings.  
        /// Defines the destinationCode to sourceCode mapping strategy.</param>
        public CodeMapper(IReferenceCodeGenerator mappingStrategy)
        {
            _codeMapping = new Dictionary<string, string>();
            _mappingStrategy = mappingStrategy;
        }

        /// <summary>
        ///     This identified if a supplied code has a mapping
        /// </summary>
        /// <param name="sourceCode">The destinationCode to test.</param>
        /// <returns>True if the destinationCode is found, else false.</returns>
        public bool SourceCodeExists(string sourceCode)
        {
            return _codeMapping.ContainsKey(sourceCode);
        }

        /// <summary>
        ///     This identified if a supplied code has already been used for a sourceCode mapping.
        /// </summary>
        /// <param name="destinationCode">The destinationCode to test.</param>
        /// <returns>true if the destinationCode is found, else false.</returns>
        public bool DestCodeExists(string destinationCode)
        {
            // ContainsValue is a linear scan, so it gets slower as the mapping grows.
            return _codeMapping.ContainsValue(destinationCode);
        }

		/// <summary>
		/// Fix the diacritics read from the source and convert the sourceCode to uppercase to remove the risk of creating
		/// two different destination codes that differ only in case.
		/// </summary>
        public string GetSageCode(string sourceCode, int maxLength = 0)
        {
		    // Normalising before lookup means "abc" and "ABC" share one mapping. The maxLength
		    // parameter is not used here.
		    var cleanCode = sourceCode.FixDBLibDiacritics().ToUpper();

			if (SourceCodeExists(cleanCode))
            {
                return _codeMapping[cleanCode];
            }

			// The generator gets this mapper so it can avoid codes already handed out.
			var desinationCode = _mappingStrategy.GenerateDestinationCode(cleanCode, this);

            // Stores the result so repeated calls return the same code. An empty code from an
            // exhausted generator is stored as well.
            AddMapping(cleanCode, desinationCode);

            return desinationCode;
        }

        /// <summary>
        ///     Adds a mapping.  Does not check that the existing destinationCode is already mapped.
        /// </summary>
        public void AddMapping(string sourceCode, string destinationCode)
        {
            // The first mapping for a source code wins. Later calls for the same code are ignored
            // without an error.
            if (SourceCodeExists(sourceCode)) return;

            _codeMapping.Add(sourceCode, destinationCode);
        }
	}
}
