/*
 * Replaces an element's content with its own XML, Deflate-compressed and Base64-encoded as UTF-8
 * text, and reverses those steps on reading. Both directions must keep the same Deflate, UTF-8 and
 * Base64 steps to round-trip.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
	using System.IO;
	using System.IO.Compression;
	using System.Text;
	using System.Xml.Linq;

	public static class CompressXml
	{
		/// <summary>
		/// Compress an XElements content
		/// </summary>
		public static void CompressElementContent(XElement el)
		{
			// ToString includes the element's own tag and attributes, so the whole element is
			// compressed, not just its children.
			string content = el.ToString();
			using (var memory = new MemoryStream())
			{
				// The writer and Deflate stream must be disposed before ToArray, so the final
				// compressed block is flushed into memory.
				using (var gzip = new DeflateStream(memory, CompressionMode.Compress))
				using (var writer = new StreamWriter(gzip, new UTF8Encoding()))
				{
					writer.Write(content);
				}

				var zipContent = System.Convert.ToBase64String(memory.ToArray());
				el.ReplaceAll(new XText(zipContent));
			}
		}

		/// <summary>
		/// Decompress an XElements contents
		/// </summary>
		public static string DecompressElementContent(XElement el)
		{
			var reader = el.CreateReader();
			reader.MoveToContent();
			var compressed = reader.ReadInnerXml();
			return DecompressElementContent(compressed);
		}

		/// <summary>
		/// Decompress an elements contents
		/// </summary>
		public static string DecompressElementContent(string content)
		{
			using (var memory = new MemoryStream(System.Convert.FromBase64String(content)))
			using (var gzip = new DeflateStream(memory, CompressionMode.Decompress))
			using (var reader = new StreamReader(gzip, Encoding.UTF8))
			{
				// The decompressed text must be well-formed XML, or Parse throws.
				return XElement.Parse(reader.ReadToEnd()).ToString();
			}
		}
	}
}
