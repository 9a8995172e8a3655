#region

using System.IO;

#endregion

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    /// <summary>
    /// Checks that a file, or a supplied stream, starts with a given sequence of characters.
    /// </summary>
    public static class ValidateStartOfFile
    {
        /// <summary>
        /// Returns false if char sequence does not exist at the beginning of the contents
        /// </summary>
        /// <param name="fileName">Name of the file to check</param>
        /// <param name="openingChars">Sequence of chars to search for</param>
        /// <param name="streamOfCharsToTest">Stream of chars to test instead of the file</param>
        public static bool Validate(string fileName, string openingChars, MemoryStream streamOfCharsToTest = null)
        {
            int requiredSequenceLength = openingChars.Length;
            string capturedSequenceString = string.Empty;

            StreamReader textReader;
            textReader = streamOfCharsToTest == null ? new StreamReader(fileName) : new StreamReader(streamOfCharsToTest);
            
            // An empty sequence reads nothing and always matches.
            if (requiredSequenceLength > 0)
            {
                do
                {
                    // At end of stream Read returns -1, which becomes the character U+FFFF and
                    // causes a mismatch. An empty file with a non-empty sequence therefore returns
                    // false.
                    var character = (char) textReader.Read();
                    capturedSequenceString += character.ToString();      
                                   
                }
                while(!textReader.EndOfStream && capturedSequenceString.Length < requiredSequenceLength);

            }

            textReader.Dispose();
            return capturedSequenceString == openingChars;
        }
    }
}
