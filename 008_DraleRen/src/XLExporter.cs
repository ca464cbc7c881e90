/*
 * Writes the rows of a grid into a workbook in the Excel XML spreadsheet format, then opens the
 * saved file. ExportGrid asks the user for a path and hands it to Export. Export calls
 * InitializeWriter, which writes the header, the styles, the column widths and a title row, and
 * leaves Workbook, Worksheet and Table open. Export then writes either the flat data rows or the
 * group tree, each followed by summary rows, and closes those three elements itself. Every writer
 * method appends to the shared _writer, so the order of these calls is the order of the rows in
 * the file.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Xml;
using System.Drawing;
using System.Windows.Forms;

using Obtaza.Windows.Forms.v2;
using Obtaza.CodeBase;

using Xceed.Grid;
using Xceed.Grid.Collections;

namespace DraleRen
{
    /// <summary>
    /// Holds one grid and one open XmlWriter for a single export; make a new instance for each
    /// file.
    /// </summary>
    class XLExporter
    {
        /// <summary>
        /// The grid being exported; the rows, groups, columns and footer rows are all read from it.
        /// </summary>
        private XGridBase _grid;
        /// <summary>
        /// Created in InitializeWriter and shared by every write method until Export closes it in
        /// its finally block.
        /// </summary>
        private XmlWriter _writer;
        /// <summary>
        /// Set by Export before the writer is created, because InitializeWriter opens this path and
        /// the finally block passes it to StartExternalAppForFile.
        /// </summary>
        private string _fileName;

        /// <summary>
        /// Shows a save dialog whose suggested name is a timestamp in the pattern yyyy.MM.dd_HH.mm,
        /// an underscore, then baseFileName. For example, baseFileName "Orders" gives
        /// "&lt;date&gt;_&lt;time&gt;_Orders".
        /// </summary>
        public static void ExportGrid(XGridBase gridInstance, string baseFileName)
        {
            SaveFileDialog saveFileDialog = new SaveFileDialog();
            // Starts the dialog in the user's documents folder.
            saveFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
            saveFileDialog.FileName = string.Format("{0}_{1}", DateTime.Now.ToString("yyyy.MM.dd_HH.mm"), baseFileName);
            saveFileDialog.Filter = "Excel XML Format|*.xml";
            saveFileDialog.Title = "Export Data from Grid";

            // If the user cancels, nothing is created and no file is opened.
            if (saveFileDialog.ShowDialog() != DialogResult.OK)
            {
                return;
            }

            // The exporter is built only after a path is chosen, so a cancelled dialog leaves no
            // writer open.
            XLExporter exporter = new XLExporter(gridInstance);
            exporter.Export(saveFileDialog.FileName);
        }

        public XLExporter(XGridBase gridInstance)
        {
            _grid = gridInstance;
        }

        /// <summary>
        /// Writes the whole workbook to fileName and returns that same name. InitializeWriter must
        /// run first, because it creates _writer and leaves the Table element open for the rows
        /// that follow.
        /// </summary>
        public string Export(string fileName)
        {
            try
            {
                _fileName = fileName;
                // After this call the styles, column widths and title row are already in the file.
                InitializeWriter();
                // see if we have groups
                if (_grid.Groups.Count > 0)
                {
                    // Grouped grids are written group by group, with subtotal rows, and a grand
                    // total at the end.
                    ExportUsingGroups();
                }
                else
                {
                    // Without groups, all data rows are written in one run and the fixed footer
                    // rows follow as grand totals (the true argument).
                    this.WriteDataRows(_grid.DataRows);
                    this.WriteSummaryTotals(_grid.FixedFooterRows, true);
                }

                // These three closings match, innermost first, the Table opened in
                // WriteTableDefinition and the Worksheet and Workbook opened in InitializeWriter.
                _writer.WriteEndElement();    // Table
                _writer.WriteEndElement();    // Worksheet
                _writer.WriteEndElement();    // Workbook

                return _fileName;


            }
            catch (Exception exception)
            {
                throw exception;
            }
            finally
            {
                // The finally block runs after success and after an exception. _writer is still
                // null if the failure happened before XmlWriter.Create returned.
                if (_writer != null)
                {
                    _writer.Flush();
                    _writer.Close();
                }

                // This sits in the finally block, so it is reached on every path out of the try,
                // once the writer has been closed.
                MyApplication.StartExternalAppForFile(_fileName);
            }
        }

        #region private methods

        /// <summary>
        /// Writes the Styles block with eight named styles, which cells reference through StyleID:
        /// xText, xDateTime, xNum, xNumInt, xSummary, xGrandTotal, xTitle and xTitleProduct. All
        /// use 8.25-point Verdana in black. They differ in alignment, fill, boldness and number
        /// format. InitializeWriter calls this before opening the Worksheet, so the styles come
        /// before any cell that uses them.
        /// </summary>
        private void WriteStyles()
        {
            _writer.WriteStartElement("Styles");

            _writer.WriteStartElement("Style");                 //  text
            // With a null namespace, the writer resolves the "ss" prefix from the spreadsheet
            // namespace declared on the Workbook element.
            _writer.WriteAttributeString("ss", "ID", null, "xText");

            _writer.WriteStartElement("Alignment");
            _writer.WriteAttributeString("ss", "Horizontal", null, "Left");
            _writer.WriteAttributeString("ss", "Vertical", null, "Top");
            _writer.WriteEndElement();                          // Alignment

            _writer.WriteStartElement("Font");
            _writer.WriteAttributeString("ss", "FontName", null, "Verdana");
            _writer.WriteAttributeString("ss", "Size", null, "8.25");
            _writer.WriteAttributeString("ss", "Color", null, "Black");
            _writer.WriteEndElement();                      //  Font

            _writer.WriteStartElement("Interior");
            _writer.WriteAttributeString("ss", "Color", null, "White");
            _writer.WriteAttributeString("ss", "Pattern", null, "Solid");
            _writer.WriteEndElement();                      // Interior

            _writer.WriteEndElement();                      // Style



            // Style for DateTime columns: right-aligned and shown with the named "Short Date"
            // format.
            _writer.WriteStartElement("Style"); //  datetime
            _writer.WriteAttributeString("ss", "ID", null, "xDateTime");

            _writer.WriteStartElement("Alignment");
            _writer.WriteAttributeString("ss", "Horizontal", null, "Right");
            _writer.WriteAttributeString("ss", "Vertical", null, "Top");
            _writer.WriteEndElement();                          // Alignment

            _writer.WriteStartElement("Font");
            _writer.WriteAttributeString("ss", "FontName", null, "Verdana");
            _writer.WriteAttributeString("ss", "Size", null, "8.25");
            _writer.WriteAttributeString("ss", "Color", null, "Black");
            _writer.WriteEndElement();                      //  Font

            _writer.WriteStartElement("Interior");
            _writer.WriteAttributeString("ss", "Color", null, "White");
            _writer.WriteAttributeString("ss", "Pattern", null, "Solid");
            _writer.WriteEndElement();                      // Interior

            _writer.WriteStartElement("NumberFormat");
            _writer.WriteAttributeString("ss", "Format", null, "Short Date");
            _writer.WriteEndElement();                      // Number Format

            _writer.WriteEndElement();                      // Style



            // Style for Decimal and Double columns, chosen by GetStyleID.
            _writer.WriteStartElement("Style");                 //  currency
            _writer.WriteAttributeString("ss", "ID", null, "xNum");

            _writer.WriteStartElement("Alignment");
            _writer.WriteAttributeString("ss", "Horizontal", null, "Right");
            _writer.WriteAttributeString("ss", "Vertical", null, "Top");
            _writer.WriteEndElement();                          // Alignment

            _writer.WriteStartElement("Font");
            _writer.WriteAttributeString("ss", "FontName", null, "Verdana");
            _writer.WriteAttributeString("ss", "Size", null, "8.25");
            _writer.WriteAttributeString("ss", "Color", null, "Black");
            _writer.WriteEndElement();                      //  Font

            _writer.WriteStartElement("Interior");
            _writer.WriteAttributeString("ss", "Color", null, "White");
            _writer.WriteAttributeString("ss", "Pattern", null, "Solid");
            _writer.WriteEndElement();                      // Interior

            _writer.WriteStartElement("NumberFormat");
            _writer.WriteAttributeString("ss", "Format", null, "Standard");
            _writer.WriteEndElement();                      // Number Format

            _writer.WriteEndElement();                      // Style



            // Style for Int32 columns; the "0" pattern shows whole numbers with no decimal places.
            _writer.WriteStartElement("Style");                 // integer
            _writer.WriteAttributeString("ss", "ID", null, "xNumInt");

            _writer.WriteStartElement("Alignment");
            _writer.WriteAttributeString("ss", "Horizontal", null, "Right");
            _writer.WriteAttributeString("ss", "Vertical", null, "Top");
            _writer.WriteEndElement();                          // Alignment

            _writer.WriteStartElement("Font");
            _writer.WriteAttributeString("ss", "FontName", null, "Verdana");
            _writer.WriteAttributeString("ss", "Size", null, "8.25");
            _writer.WriteAttributeString("ss", "Color", null, "Black");
            _writer.WriteEndElement();                      //  Font

            _writer.WriteStartElement("Interior");
            _writer.WriteAttributeString("ss", "Color", null, "White");
            _writer.WriteAttributeString("ss", "Pattern", null, "Solid");
            _writer.WriteEndElement();                      // Interior

            _writer.WriteStartElement("NumberFormat");
            _writer.WriteAttributeString("ss", "Format", null, "0");
            _writer.WriteEndElement();                      // Number Format

            _writer.WriteEndElement();                      // Style



            // Style for group subtotal rows: bold, with its own fill colour so these rows stand
            // out from data rows.
            _writer.WriteStartElement("Style");             // footer
            _writer.WriteAttributeString("ss", "ID", null, "xSummary");

            _writer.WriteStartElement("Alignment");
            _writer.WriteAttributeString("ss", "Horizontal", null, "Right");
            _writer.WriteAttributeString("ss", "Vertical", null, "Top");
            _writer.WriteEndElement();                          // Alignment

            _writer.WriteStartElement("Font");
            _writer.WriteAttributeString("ss", "FontName", null, "Verdana");
            _writer.WriteAttributeString("ss", "Bold", null, "1");
            _writer.WriteAttributeString("ss", "Size", null, "8.25");
            _writer.WriteAttributeString("ss", "Color", null, "Black");
            _writer.WriteEndElement();                      //  Font

            _writer.WriteStartElement("Interior");
            _writer.WriteAttributeString("ss", "Color", null, "#EAF1DD");
            _writer.WriteAttributeString("ss", "Pattern", null, "Solid");
            _writer.WriteEndElement();                      // Interior

            _writer.WriteStartElement("NumberFormat");
            _writer.WriteAttributeString("ss", "Format", null, "Standard");
            _writer.WriteEndElement();                      // Number Format

            _writer.WriteEndElement();                      // Style



            // Style for the grand-total row; it differs from xSummary only in its fill colour.
            _writer.WriteStartElement("Style");             // grand total
            _writer.WriteAttributeString("ss", "ID", null, "xGrandTotal");

            _writer.WriteStartElement("Alignment");
            _writer.WriteAttributeString("ss", "Horizontal", null, "Right");
            _writer.WriteAttributeString("ss", "Vertical", null, "Top");
            _writer.WriteEndElement();                          // Alignment

            _writer.WriteStartElement("Font");
            _writer.WriteAttributeString("ss", "FontName", null, "Verdana");
            _writer.WriteAttributeString("ss", "Bold", null, "1");
            _writer.WriteAttributeString("ss", "Size", null, "8.25");
            _writer.WriteAttributeString("ss", "Color", null, "Black");
            _writer.WriteEndElement();                      //  Font

            _writer.WriteStartElement("Interior");
            _writer.WriteAttributeString("ss", "Color", null, "#C2D69A");
            _writer.WriteAttributeString("ss", "Pattern", null, "Solid");
            _writer.WriteEndElement();                      // Interior

            _writer.WriteStartElement("NumberFormat");
            _writer.WriteAttributeString("ss", "Format", null, "Standard");
            _writer.WriteEndElement();                      // Number Format

            _writer.WriteEndElement();                      // Style




            // Style for the title cells of columns whose Tag is null.
            _writer.WriteStartElement("Style");                 // title
            _writer.WriteAttributeString("ss", "ID", null, "xTitle");

            _writer.WriteStartElement("Alignment");
            _writer.WriteAttributeString("ss", "Horizontal", null, "Left");
            _writer.WriteAttributeString("ss", "Vertical", null, "Bottom");

            _writer.WriteEndElement();                          // Alignment

            _writer.WriteStartElement("Font");
            _writer.WriteAttributeString("ss", "FontName", null, "Verdana");
            _writer.WriteAttributeString("ss", "Bold", null, "1");
            _writer.WriteAttributeString("ss", "Size", null, "8.25");
            _writer.WriteAttributeString("ss", "Color", null, "Black");
            _writer.WriteEndElement();                      //  Font

            _writer.WriteStartElement("Interior");
            _writer.WriteAttributeString("ss", "Color", null, "#C2D69A");
            _writer.WriteAttributeString("ss", "Pattern", null, "Solid");
            _writer.WriteEndElement();                      // Interior

            _writer.WriteEndElement();                      // Style



            // Style for the title cells of columns with a non-null Tag. A Rotate value of -90
            // turns the heading text vertical, centred at the bottom of the cell.
            _writer.WriteStartElement("Style");                 // title for element 'product'
            _writer.WriteAttributeString("ss", "ID", null, "xTitleProduct");

            _writer.WriteStartElement("Alignment");
            _writer.WriteAttributeString("ss", "Horizontal", null, "Center");
            _writer.WriteAttributeString("ss", "Vertical", null, "Bottom");
            _writer.WriteAttributeString("ss", "Rotate", null, "-90");
            _writer.WriteEndElement();                          // Alignment

            _writer.WriteStartElement("Font");
            _writer.WriteAttributeString("ss", "FontName", null, "Verdana");
            _writer.WriteAttributeString("ss", "Bold", null, "1");
            _writer.WriteAttributeString("ss", "Size", null, "8.25");
            _writer.WriteAttributeString("ss", "Color", null, "Black");
            _writer.WriteEndElement();                      //  Font

            _writer.WriteStartElement("Interior");
            _writer.WriteAttributeString("ss", "Color", null, "#C2D69A");
            _writer.WriteAttributeString("ss", "Pattern", null, "Solid");
            _writer.WriteEndElement();                      // Interior

            _writer.WriteEndElement();                      // Style

            _writer.WriteEndElement();                      // Styles
        }

        /// <summary>
        /// Picks a style ID from the full name of the column's declared type. Decimal and Double
        /// map to xNum, Int32 to xNumInt, DateTime to xDateTime, and String plus any other type to
        /// xText. A nullable column such as DateTime? has a full name beginning with
        /// "System.Nullable`1", so it falls through to xText.
        /// </summary>
        private string GetStyleID(Column theColumn)
        {
            string formatID = string.Empty;

            if (theColumn.DataType.FullName == "System.String")
            {
                formatID = "xText";
            }
            else if (theColumn.DataType.FullName == "System.Decimal" || theColumn.DataType.FullName == "System.Double")
            {
                formatID = "xNum";
            }
            else if (theColumn.DataType.FullName == "System.Int32")
            {
                formatID = "xNumInt";
            }
            else if (theColumn.DataType.FullName == "System.DateTime")
            {
                formatID = "xDateTime";
            }
            else
            {
                formatID = "xText";
            }

            return formatID;
        }

        /// <summary>
        /// Picks the Data Type attribute from the column's declared type, using the same type names
        /// as GetStyleID. Int32 is grouped here with Decimal and Double as "Number", while
        /// GetStyleID still gives it its own integer style. Any type not listed is written as
        /// "String".
        /// </summary>
        private string GetExcelDataType(Column theColumn)
        {
            string typeID = string.Empty;

            if (theColumn.DataType.FullName == "System.String")
            {
                typeID = "String";
            }
            else if (theColumn.DataType.FullName == "System.Decimal" || theColumn.DataType.FullName == "System.Double" || theColumn.DataType.FullName == "System.Int32")
            {
                typeID = "Number";
            }
            else if (theColumn.DataType.FullName == "System.DateTime")
            {
                typeID = "DateTime";
            }
            else
            {
                typeID = "String";
            }

            return typeID;
        }

        /// <summary>
        /// Writes one Row per data row, with one Cell per visible column in on-screen order. Slot i
        /// is filled by the column whose VisibleIndex is i, for i from 0 to Columns.Count − 1.
        /// Every such index must belong to some column, or GetColumnAtVisibleIndex throws and the
        /// export stops.
        /// </summary>
        private void WriteDataRows(ReadOnlyDataRowList dataRows)
        {
            int colIndex;
            Column column;
            bool isDateTime;
            bool isColumnDate;
            object val;

            foreach (DataRow row in dataRows)
            {
                _writer.WriteStartElement("ss", "Row", null);

                for (colIndex = 0; colIndex < _grid.Columns.Count; colIndex++)
                {
                    // Looks up by visible position rather than by collection order, so cells line
                    // up with the title row, which uses the same lookup.
                    column = GetColumnAtVisibleIndex(colIndex);

                    if (column.Visible)
                    {
                        // isDateTime checks the value actually stored in the cell, while
                        // isColumnDate checks the column's declared type. The two differ when a
                        // DateTime column holds null or some other value.
                        isDateTime = row.Cells[column.FieldName].Value is DateTime;
                        isColumnDate = column.DataType.FullName == "System.DateTime";
                        val = row.Cells[column.FieldName].Value;

                        _writer.WriteStartElement("ss", "Cell", null);
                        _writer.WriteAttributeString("ss", "StyleID", null, GetStyleID(column));
                        _writer.WriteStartElement("ss", "Data", null);

                        // A DateTime column whose cell holds no DateTime is declared String,
                        // because the DateTime type expects the ISO text written only in the
                        // isDateTime branch below.
                        if (isColumnDate && !isDateTime)
                        {
                            _writer.WriteAttributeString("ss", "Type", null, "String");
                        }
                        else
                        {
                            _writer.WriteAttributeString("ss", "Type", null, GetExcelDataType(column));
                        }

                        // A null value still produces a Data element, with empty text and the type
                        // chosen above.
                        if (val == null)
                        {
                            _writer.WriteString(string.Empty);
                        }
                        else if (isDateTime)
                        {
                            // Date and time are written together. For example, a value of 5 March
                            // at 14:30 becomes "YYYY-MM-DDT14:30:00" for that day.
                            _writer.WriteString(Convert.ToDateTime(val).ToString("yyyy-MM-dd'T'HH:mm:ss", CultureInfo.InvariantCulture));
                        }
                        else if (val.GetType() == typeof(Bitmap))
                        {
                            // An image cell exports the text of the bitmap's Tag, or empty text
                            // when there is no Tag. The picture itself is never written.
                            if (((Bitmap)val).Tag != null)
                            {
                                _writer.WriteString(((Bitmap)val).Tag.ToString());
                            }
                            else
                            {
                                _writer.WriteString(string.Empty);
                            }
                        }
                        else
                        {
                            // Invariant culture keeps the decimal point as '.', so 1234.5 is
                            // written as "1234.5" even when the user's culture uses a comma.
                            _writer.WriteString(Convert.ToString(val, CultureInfo.InvariantCulture));
                        }

                        _writer.WriteEndElement();                      // Data
                        _writer.WriteEndElement();                      // Cell
                    }
                }

                _writer.WriteEndElement();                      // Row
            }
        }

        /// <summary>
        /// Writes one Row for each footer row whose runtime type name is exactly SummaryRow; rows
        /// of any other type, including derived types, are skipped. Cells with a StatFunction carry
        /// the computed value as a Number. The remaining visible cells are written empty, except
        /// the first of them, which carries the label. grantTotal picks the xGrandTotal or xSummary
        /// style and the label text.
        /// </summary>
        private void WriteSummaryTotals(RowList footerRows, bool grantTotal)
        {
            // This flag is declared outside the row loop, so only the first summary row in
            // footerRows gets a label. Later summary rows in the same list leave all their
            // non-statistic cells empty.
            bool writtenTotalLabel = false;
            SummaryRow sumRow;
            int colIndex;
            Column column;
            SummaryCell cell;
            object val;

            foreach (Row row in footerRows)
            {
                if (row.GetType().FullName == typeof(SummaryRow).FullName)
                {
                    sumRow = (SummaryRow)row;

                    _writer.WriteStartElement("ss", "Row", null);

                    for (colIndex = 0; colIndex < _grid.Columns.Count; colIndex++)
                    {
                        column = GetColumnAtVisibleIndex(colIndex);
                        // The cell is fetched and cast for every column, hidden ones included,
                        // before the visibility check.
                        cell = (SummaryCell)sumRow.Cells[column.FieldName];

                        if (column.Visible)
                        {
                            if (cell.StatFunction != StatFunction.None)
                            {
                                _writer.WriteStartElement("ss", "Cell", null);
                                if (grantTotal)
                                {
                                    _writer.WriteAttributeString("ss", "StyleID", null, "xGrandTotal");
                                }
                                else
                                {
                                    _writer.WriteAttributeString("ss", "StyleID", null, "xSummary");
                                }
                                _writer.WriteStartElement("ss", "Data", null);
                                _writer.WriteAttributeString("ss", "Type", null, "Number");

                                val = sumRow.Cells[column.FieldName].Value;

                                // Writes the computed statistic, such as a sum or count, as the
                                // cell text.
                                _writer.WriteString(val.ToString());

                                _writer.WriteEndElement();                      // Data
                                _writer.WriteEndElement();                      // Cell
                            }
                            else
                            {
                                _writer.WriteStartElement("ss", "Cell", null);
                                if (grantTotal)
                                {
                                    _writer.WriteAttributeString("ss", "StyleID", null, "xGrandTotal");
                                }
                                else
                                {
                                    _writer.WriteAttributeString("ss", "StyleID", null, "xSummary");
                                }
                                _writer.WriteStartElement("ss", "Data", null);
                                _writer.WriteAttributeString("ss", "Type", null, "String");

                                // The label goes into the first visible column that has no
                                // statistic. If visible column 0 carries a Sum, the label lands in
                                // column 1.
                                if (!writtenTotalLabel)
                                {
                                    if (grantTotal)
                                    {
                                        _writer.WriteString("Grand Total:");
                                    }
                                    else
                                    {
                                        // For a group titled "North", this writes "Total
                                        // [North]:".
                                        _writer.WriteString(string.Format("Total [{0}]:", sumRow.ParentGroup.Title));
                                    }

                                    writtenTotalLabel = true;
                                }

                                _writer.WriteEndElement();                      // Data
                                _writer.WriteEndElement();                      // Cell
                            }
                        }
                    }

                    _writer.WriteEndElement();                      // Row
                }
            }
        }

        /// <summary>
        /// Joins the documents folder with fileName through MyFile.Join and appends ".xml". For
        /// example, "report" becomes that folder's "report" entry with ".xml" added.
        /// </summary>
        private string GetNewFileName(string fileName)
        {
            string path = MyFile.Join(Environment.GetFolderPath(Environment.SpecialFolder.Personal), fileName);
            path = string.Format("{0}.xml", path);
            return path;
        }

        /// <summary>
        /// Creates the writer on _fileName with indented output. It writes the XML declaration, the
        /// mso-application processing instruction that marks the file as an Excel sheet, and the
        /// Workbook element with its namespace prefixes. Then come the styles, the Worksheet, the
        /// Table with its column widths, and the title row. Workbook, Worksheet and Table are left
        /// open for Export to close.
        /// </summary>
        private void InitializeWriter()
        {
            XmlWriterSettings settings = new XmlWriterSettings();
            settings.Indent = true;

            _writer = XmlWriter.Create(_fileName, settings);

            _writer.WriteStartDocument();
            string excelProgId = "progid=\"Excel.Sheet\"";
            _writer.WriteProcessingInstruction("mso-application", excelProgId);
            // The spreadsheet namespace is the default namespace, so unprefixed elements such as
            // Styles, Worksheet and Table belong to it.
            _writer.WriteStartElement("Workbook", "urn:schemas-microsoft-com:office:spreadsheet");
            _writer.WriteAttributeString("xmlns", "o", null, "urn:schemas-microsoft-com:office:office");
            _writer.WriteAttributeString("xmlns", "x", null, "urn:schemas-microsoft-com:office:excel");
            // Declares the "ss" prefix that every ss-prefixed element and attribute in this class
            // resolves against.
            _writer.WriteAttributeString("xmlns", "ss", null, "urn:schemas-microsoft-com:office:spreadsheet");
            _writer.WriteAttributeString("xmlns", "html", null, "http://www.w3.org/TR/REC-html40");

            WriteStyles();

            _writer.WriteStartElement("Worksheet");
            // The single worksheet is always named "Sheet1".
            _writer.WriteAttributeString("ss", "Name", null, "Sheet1");

            WriteTableDefinition();
            WriteColumnTitles();
        }

        /// <summary>
        /// Opens the Table element, which stays open until Export closes it. It adds one Column
        /// width entry for each visible column, taken in the grid's collection order.
        /// </summary>
        private void WriteTableDefinition()
        {
            _writer.WriteStartElement("Table");
            foreach (Column column in _grid.Columns)
            {
                if (column.Visible)
                {
                    _writer.WriteStartElement("Column");
                    _writer.WriteAttributeString("ss", "Width", null, column.Width.ToString());
                    _writer.WriteEndElement();
                }
            }
        }

        /// <summary>
        /// Writes the header row. The foreach only counts through the columns; colIndex drives the
        /// visible-position lookup, so titles follow the same order as the data cells. A column
        /// with a Tag shows its FieldName in the rotated xTitleProduct style; any other column
        /// shows its Title in xTitle.
        /// </summary>
        private void WriteColumnTitles()
        {
            _writer.WriteStartElement("ss", "Row", null);

            int colIndex = 0;
            Column column;

            foreach (Column columnRef in _grid.Columns)
            {
                column = GetColumnAtVisibleIndex(colIndex);

                if (column.Visible)
                {
                    _writer.WriteStartElement("ss", "Cell", null);
                    if (column.Tag != null)
                    {
                        _writer.WriteAttributeString("ss", "StyleID", null, "xTitleProduct");
                    }
                    else
                    {
                        _writer.WriteAttributeString("ss", "StyleID", null, "xTitle");
                    }

                    _writer.WriteStartElement("ss", "Data", null);
                    _writer.WriteAttributeString("ss", "Type", null, "String");

                    if (column.Tag != null)
                    {
                        _writer.WriteString(column.FieldName);
                    }
                    else
                    {
                        _writer.WriteString(column.Title);
                    }

                    _writer.WriteEndElement();              // Data
                    _writer.WriteEndElement();              // Cell
                }

                colIndex++;
            }
            _writer.WriteEndElement();              // Row
        }

        /// <summary>
        /// Returns an empty string for every column.
        /// </summary>
        private string TranslateDataType(Column columnRef)
        {
            return string.Empty;
        }

        /// <summary>
        /// Only called when the grid has at least one top-level group, so index 0 is valid. Whether
        /// the first top-level group has child groups decides the shape of the whole output. In the
        /// nested shape, each top-level group's child groups are written in full, then that group's
        /// own footer as a subtotal. In the flat shape, each group is written with its rows and
        /// footer. Both end with the fixed footer as a grand total.
        /// </summary>
        private void ExportUsingGroups()
        {
            int topLevelGroupIndex = 0;

            // Only the first top-level group is checked, and its answer is applied to every
            // top-level group.
            int childGroupCount = _grid.Groups[topLevelGroupIndex].Groups.Count;
            if (childGroupCount > 0)
            {
                // The loop variable is not read; topLevelGroupIndex walks the same groups by
                // position. For groups North (children A and B) and South, the output is A rows, A
                // total, B rows, B total, North total, then South's children and total, then Grand
                // Total.
                foreach (Group group in _grid.Groups)
                {
                    childGroupCount = _grid.Groups[topLevelGroupIndex].Groups.Count;
                    int childGroupIndex = 0;
                    Group childGroup;
                    // The do-while reads child index 0 before testing the count, so each top-level
                    // group here is expected to have at least one child group. The top-level
                    // group's own data rows are reached only through these children.
                    do
                    {
                        childGroup = _grid.Groups[topLevelGroupIndex].Groups[childGroupIndex];
                        WriteGroupRows(childGroup);
                        childGroupIndex++;
                    } while (childGroupIndex < childGroupCount);
                    // The top-level group's footer is written with false, so it gets the xSummary
                    // style and a "Total [title]:" label.
                    WriteSummaryTotals(_grid.Groups[topLevelGroupIndex].FooterRows, false);
                    topLevelGroupIndex++;
                }
                WriteSummaryTotals(_grid.FixedFooterRows, true);
            }
            else
            {
                childGroupCount = _grid.Groups.Count;
                int groupIndex = 0;
                Group childGroup;
                // Each group here has no children at the first level, but WriteGroupRows still
                // recurses into deeper groups if any exist.
                do
                {
                    childGroup = _grid.Groups[groupIndex];
                    WriteGroupRows(childGroup);
                    groupIndex++;
                } while (groupIndex < childGroupCount);
                WriteSummaryTotals(_grid.FixedFooterRows, true);
            }
        }

        /// <summary>
        /// Writes a group depth first: its own sorted data rows, then each child group recursively,
        /// then its own footer rows. A group's subtotal therefore always follows everything nested
        /// under it.
        /// </summary>
        private void WriteGroupRows(Group theGroup)
        {
            this.WriteDataRows(theGroup.GetSortedDataRows(false));

            // write child groups
            foreach (Group childGroup in theGroup.Groups)
            {
                WriteGroupRows(childGroup);
            }

            WriteSummaryTotals(theGroup.FooterRows, false);
        }

        /// <summary>
        /// Scans every column and returns the first whose VisibleIndex equals visibleIndex, so each
        /// call costs one pass over the columns. It returns hidden columns too; callers test
        /// Visible themselves.
        /// </summary>
        private Column GetColumnAtVisibleIndex(int visibleIndex)
        {
            foreach (Column column in _grid.Columns)
            {
                if (column.VisibleIndex == visibleIndex)
                {
                    return column;
                }
            }

            // Reached when no column has this visible index. The exception ends the export, and
            // Export's finally block still runs.
            throw new Exception("Unable to get column at visible index");
        }

        #endregion
    }
}
