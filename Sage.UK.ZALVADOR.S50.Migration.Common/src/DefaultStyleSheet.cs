using System.Collections.Generic;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Spreadsheet;

namespace Sage.UK.ZALVADOR.S50.Migration.Common {

    /// <summary>
    /// Default stylesheet for Export.ToExcel
    /// </summary>
    public class DefaultStyleSheet : IStyleSheet {

        /// <summary>
        /// Gets the stylesheet element that contains the style elements (cell formats)
        /// </summary>
        /// <remarks>
        /// Style elements and indexes 
        /// 
        ///  Index   Description         Used for
        ///  0       Default             Text cell with no special formatting - Default.
        ///  1       Left aligned, 14    Dates
        ///  2       Green background
        ///  3       Number format 49    line number
        ///  4       Left aligned        Column headings
        ///        
        /// </remarks>
        /// <returns></returns>
        public Stylesheet GetStyleSheet() {
            // SpreadsheetML requires these child elements in schema order: fonts, fills, borders,
            // cell style formats, cell formats, cell styles. Swapping appends can produce a file
            // that spreadsheet applications reject.
            var stylesheet = new Stylesheet();
            stylesheet.Append(GetFonts()); //index 0
            stylesheet.Append(GetFills());
            stylesheet.Append(GetBorders());
            stylesheet.Append(GetCellStyleFormats());
            stylesheet.Append(GetCellFormats());
            stylesheet.Append(GetCellStyles());

            return stylesheet;
        }

        /// <summary>
        /// Returns the Border elements
        /// </summary>
        /// <returns></returns>
        private Borders GetBorders() {
            Borders borders = new Borders();
            borders.Append(new List<Border> { new Border {
                    LeftBorder = new LeftBorder(),
                    RightBorder = new RightBorder(),
                    TopBorder = new TopBorder(),
                    BottomBorder = new BottomBorder(),
                    DiagonalBorder = new DiagonalBorder()
                }
            });
            // The count attribute must match the number of children, so it is taken from the
            // collection rather than written as a constant.
            borders.Count = (uint)borders.ChildElements.Count;
            return borders;
        }


        /// <summary>
        /// Returns the Fill elements
        /// </summary>
        /// <returns></returns>
        private Fills GetFills() {
            var fills = new Fills();
            // Cell formats refer to fills by zero-based position, so the custom green fill is
            // FillId 2; new fills must go after it to keep that id.
            fills.Append(new[]
            {
                new Fill {PatternFill = new PatternFill {PatternType = PatternValues.None}},                //required element 1
                new Fill {PatternFill = new PatternFill {PatternType = PatternValues.Gray125}},             //required element 2
                new Fill {PatternFill = new PatternFill {                                                   //custom element  3
                    PatternType = PatternValues.Solid,
                    ForegroundColor = new ForegroundColor {Rgb = HexBinaryValue.FromString("FF00DC00")} }
                }
            });
            fills.Count = (uint)fills.ChildElements.Count;
            return fills;
        }

        /// <summary>
        /// Returns the font elements
        /// </summary>
        /// <returns></returns>
        private Fonts GetFonts() {
            var fonts = new Fonts();
            fonts.Append(new List<Font> { new Font { 
                // Cell formats use FontId 0, so this single font is the one used for every cell.
                FontName = new FontName { Val = "Calibri" },
                FontSize = new FontSize { Val = 11 },
                FontFamilyNumbering = new FontFamilyNumbering { Val = 2 } } 
            });
            fonts.Count = (uint)fonts.ChildElements.Count;
            return fonts;
        }

        /// <summary>
        /// Returns the cell styles
        /// </summary>
        /// <returns></returns>
        private CellStyles GetCellStyles() {
            var cellStyles = new CellStyles();
            cellStyles.Append(new List<CellStyle> { new CellStyle {
                Name = "Normal",
                FormatId = 0,
                BuiltinId = 0
            } });
            cellStyles.Count = (uint) cellStyles.ChildElements.Count;
            return cellStyles;
        }

        /// <summary>
        /// Returns the cell style formats
        /// </summary>
        /// <returns></returns>
        private CellStyleFormats GetCellStyleFormats() {
            var cellStyleFormats = new CellStyleFormats();
            cellStyleFormats.Append(new List<CellFormat> { new CellFormat {
                NumberFormatId = 0,
                FontId = 0,
                FillId = 0,
                BorderId = 0
            } });
            cellStyleFormats.Count = (uint)cellStyleFormats.ChildElements.Count;
            return cellStyleFormats;
        }

        /// <summary>
        /// Returns the cell formats
        /// </summary>
        /// <returns></returns>
        private CellFormats GetCellFormats() {
            var cellFormats = new CellFormats();
            // The order here sets the style index that cells use, so it must match the table in
            // the GetStyleSheet remarks; inserting a format in the middle renumbers all styles
            // after it.
            cellFormats.Append(GetStyleIndex0CellFormat(),
                GetStyleIndex1CellFormat(),
                GetStyleIndex2CellFormat(),
                GetStyleIndex3CellFormat(),
                GetStyleIndex4CellFormat());
            cellFormats.Count = (uint)cellFormats.ChildElements.Count;
            return cellFormats;
        }

        /// <summary>
        /// Retuns the style element (cell format) at Index 0
        /// </summary>
        /// <returns></returns>
        private CellFormat GetStyleIndex0CellFormat() {
            return GetBaseCellFormat();
        }

        /// <summary>
        /// Retuns the style element (cell format) at Index 1
        /// </summary>
        /// <returns></returns>
        private CellFormat GetStyleIndex1CellFormat() {
            // Builds on index 4 so dates keep its left alignment; number format 14 is the built-in
            // short date.
            var cellFormat = GetStyleIndex4CellFormat();
            cellFormat.NumberFormatId = 14;
            return cellFormat;
        }

        /// <summary>
        /// Retuns the style element (cell format) at Index 2
        /// </summary>
        /// <returns></returns>
        private CellFormat GetStyleIndex2CellFormat() {
            var cellFormat = GetBaseCellFormat();
            cellFormat.FillId = 2;
            // This format sets only the fill, so the number format flag is switched off again
            // after the base set it.
            cellFormat.ApplyNumberFormat = false;
            return cellFormat;
        }

        /// <summary>
        /// Retuns the style element (cell format) at Index 3
        /// </summary>
        /// <returns></returns>
        private CellFormat GetStyleIndex3CellFormat() {
            var cellFormat = GetBaseCellFormat();
            // 49 is the built-in text format, so line numbers are stored and shown as text.
            cellFormat.NumberFormatId = 49;
            return cellFormat;
        }

        /// <summary>
        /// Retuns the style element (cell format) at Index 4
        /// </summary>
        /// <returns></returns>
        private CellFormat GetStyleIndex4CellFormat() {
            var cellFormat = GetBaseCellFormat();
            cellFormat.Alignment = new Alignment{Horizontal = HorizontalAlignmentValues.Left};
            cellFormat.ApplyAlignment = true;
            return cellFormat;
        }

        /// <summary>
        /// Retuns the base style element (cell format)
        /// </summary>
        /// <returns></returns>
        private CellFormat GetBaseCellFormat() {
            // All ids are 0 and point at the first font, fill, border and style entries, which
            // always exist because each collection above has at least one element.
            return new CellFormat {
                BorderId = 0,
                FillId = 0,
                FontId = 0,
                NumberFormatId = 0,
                FormatId = 0,
                ApplyFill = true,
                ApplyNumberFormat = true
            };
        }
    }
}
