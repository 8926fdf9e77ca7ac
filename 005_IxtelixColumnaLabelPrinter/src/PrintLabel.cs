using Ixtelix.Columna.Api;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Ixtelix.Columna.LabelPrinter
{
    /// <summary>
    /// COM entry point that prints one asset label; callers set Application before calling Print,
    /// otherwise the settings lookups throw.
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("5C5F8A2D-0165-432F-AC8F-8FC9BE3CD054")]
    [ComDefaultInterface(typeof(IPrintLabel))]
    [ProgId("Columna.PrintLabel")]
    public class PrintLabel : IPrintLabel
    {
        private Application _app;
        private PrintDocument _pd;
        private string _assetKey;
        private bool _landScape;
        private decimal _distanceFromLeftBorder;
        private int _numberOfPrints;
        private Font _font;
        private string _data;
        public PrintLabel()
        {
            _pd = new PrintDocument();
        }
        public Application Application { get => _app; set => _app = value; }
        /// <summary>
        /// Gibt an, ob das Drucken von Etiketten aktiviert wurde.
        /// </summary>
        public bool IsActivated { get => GetSetting<bool>("PrintLabels"); }

        /// <summary>
        /// Runs once per page; every page draws the same text, so each extra page is simply another
        /// copy of the label.
        /// </summary>
        private void PrintPageHandler(object sender, PrintPageEventArgs e)
        {
            // Throwing here surfaces from _pd.Print() as an ArgumentException, which Print maps to
            // -3.
            if (_data is null | Operators.CompareString(_data, "", false) == 0)
            {
                throw new System.ArgumentException("Es wurden keine Daten zum Ausdrucken gefunden!");
            }

            double num = (double)_distanceFromLeftBorder;
            // The stored distance is divided by 0.0254 before drawing, e.g. 10 becomes 394;
            // checked makes an overflowing result throw instead of wrapping.
            e.Graphics.DrawString(_data, _font, Brushes.Black, new PointF(checked((int)Math.Round(num / 0.0254d)), 0));

            // _numberOfPrints counts down as pages are emitted, so a value of 3 yields three
            // pages; zero or a negative value still prints one page.
            if (_numberOfPrints <= 1)
            {
                e.HasMorePages = false;
            }
            else
            {
                _numberOfPrints -= 1;
                e.HasMorePages = true;
            }
        }
        private void LoadSettings()
        {
            // Without a connection string nothing is loaded and the fields keep their earlier
            // values, so _data may be null and the print fails with -3.
            if (!Information.IsNothing(Application.ConnectionString) && Operators.CompareString(Application.ConnectionString, "", false) != 0)
            {
                if (Information.IsNothing(_pd))
                {
                    throw new System.Exception("Das Druckerdokument wurde nicht instanziert!");
                }

                try
                {
                    _pd.DocumentName = "Anlage-Etikette";

                    // The printer name is stored in 50-character chunks, which is why it goes
                    // through LoadLongText.
                    _pd.PrinterSettings.PrinterName = LoadLongText("Printer"); // Printername
                    // Set on the document: a page's own settings only take effect from the next page.
                    _pd.DefaultPageSettings.Landscape = _landScape = GetSetting<bool>("Landscape");
                    _distanceFromLeftBorder = GetSetting<decimal>("DistanceFromLeftBorder");
                    _numberOfPrints = GetSetting<int>("NumberOfPrints");

                    // Font size is read as an int, so fractional point sizes cannot be stored.
                    _font = new Font(GetSetting<string>("Font"), GetSetting<int>("FontSize"));
                }
                catch (Exception)
                {
                    throw;
                }
                try
                {
                    // Runs after the settings block so that a failure in either one reaches Print
                    // as -1.
                    _data = GetDataFromSQL(LoadLongText("SQLStatement")); // The SQL-Statements !
                }
                catch (Exception)
                {
                    throw;
                }
            }
        }

        public T GetSetting<T>(string propertyName)
        {
            return GetSetting(propertyName, default(T));
        }
        /// <summary>
        /// Settings are scoped to the current client number and business year; a missing value
        /// returns defaultValue.
        /// </summary>
        public T GetSetting<T>(string propertyName, T defaultValue)
        {
            if (_app is null)
            {
                throw new InvalidOperationException("Application is not initialized!");
            }

            return _app.AnlProperties.GetPropertyValue<T>(propertyName, defaultValue, this.Application.ClientNumber, this.Application.BusinessYearNr);
        }

        public void SetSetting<T>(string propertyName, T value)
        {
            if (_app is null)
            {
                throw new InvalidOperationException("Application is not initialized!");
            }

            _app.AnlProperties.SetPropertyValue(propertyName, value, this.Application.ClientNumber, this.Application.BusinessYearNr);
        }

        private string GetDataFromSQL(string sql)
        {
            if (Information.IsNothing(sql) || Operators.CompareString(sql, "", false) == 0)
            {
                throw new System.ArgumentException("Es wurde kein SQL-Statement angegeben!", nameof(sql));
            }

            // Quotes are doubled so the key stays a single SQL string literal, e.g. O'Neil becomes
            // O''Neil.
            string escapedAssetKey = _assetKey.Replace("'", "''");

            // Add WHERE condition
            if (sql.ToLower().Contains("where"))
            {
                // If there is already a WHERE condition, add a "AND" clause to the condition
                // e.g.: WHERE anl_str.astr_bez = 'TestTest'
                sql += " AND anl_str.astr_key = '" + escapedAssetKey + "'";
            }
            else
            {
                // Else add a "WHERE" clause
                sql += " WHERE anl_str.astr_key = '" + escapedAssetKey + "'";
            }

            // Call the public function from the DAL to return all data from the table anl_str through sql 
            DataTable dt;
            string data = "";

            try
            {
                dt = Ixtelix.Columna.Dal.AnlDataSet.GetInstance.GetDataTableFromSql(sql);
            }
            catch (Exception)
            {
                throw;
            }

            // Only the first row is used; no match yields an empty string, which the page handler
            // rejects.
            if (dt.Rows.Count < 1)
                return "";

            // Loop through all columns in the SQL select statement
            int num = dt.Columns.Count - 1;
            // Each non-empty column becomes one line in column order, so the order in the SELECT
            // sets the label layout.
            for (int i = 0; i <= num; i++)
            {
                // If there is nothing in the table cell, than the value is Nothing so skip it
                if (!Information.IsNothing(RuntimeHelpers.GetObjectValue(dt.Rows[0][i])))
                {
                    string cellValue = dt.Rows[0][i].ToString();

                    // If there is an entry in the cell, than add it to the data string
                    if (Operators.CompareString(cellValue, "", false) != 0)
                    {
                        // Try to parse the cell values from Date to a normal messured local format
                        if (Information.IsDate(cellValue))
                        {
                            // "d" is the short date pattern of the current culture, so the printed
                            // format depends on the machine settings.
                            cellValue = Conversions.ToDate(cellValue).ToString("d");
                        }

                        data += cellValue + "\r\n";
                    }

                }
            }

            return data;
        }

        /// <summary>
        /// The alias names are not printed; only the values appear, one per line.
        /// </summary>
        public string GetStandardSQLStatement()
        {
            // The standard SQL statement to print the asset inventory number, name, colocation and organisation as well as the purchasing date
            return "SELECT " + Constants.vbCrLf +
                        "  anl_str.astr_inv AS Inventarnummer" + Constants.vbCrLf +
                        ", anl_str.astr_bez AS Anlagenbezeichnung" + Constants.vbCrLf +
                        ", anl_str_1.astr_bez AS Standort" + Constants.vbCrLf +
                        ", anl_str_2.astr_bez AS Substandort" + Constants.vbCrLf +
                        ", anl_str_3.astr_bez AS OrgEinheit" + Constants.vbCrLf +
                        ", anl_str_4.astr_bez AS SubOrgEinheit" + Constants.vbCrLf +
                        ", anl_str.astr_datkauf AS Kaufdatum" + Constants.vbCrLf +
                    "FROM anl_str LEFT JOIN" + Constants.vbCrLf +
                         "     anl_str AS anl_str_1 ON anl_str.astr_sta = anl_str_1.astr_key LEFT JOIN" + Constants.vbCrLf +
                         "     anl_str AS anl_str_2 ON anl_str.astr_substa = anl_str_2.astr_key LEFT JOIN" + Constants.vbCrLf +
                         "     anl_str AS anl_str_3 ON anl_str.astr_org = anl_str_3.astr_key LEFT JOIN" + Constants.vbCrLf +
                         "     anl_str AS anl_str_4 ON anl_str.astr_suborg = anl_str_4.astr_key";
        }

        // Loads a string thats length is exceeding 50 characters from the database
        // You can save a string with a length of 50 * n where n is a positive integer
        public string LoadLongText(string propertyName)
        {
            if (_app is null)
            {
                throw new InvalidOperationException("Application is not initialized!");
            }

            if (Information.IsNothing(propertyName) || Operators.CompareString(propertyName, "", false) == 0)
            {
                throw new System.ArgumentException("Es wurde kein Eigenschaftsnamen übergeben!", nameof(propertyName));
            }

            string readValue = "";
            int i = 0;

            // Chunks are read from index 0 until the first missing index, so a gap ends the text
            // early; if no chunk exists the result is an empty string.
            while (_app.AnlProperties.Exists(propertyName + i.ToString()))
            {
                readValue += GetSetting<string>(propertyName + i.ToString());
                i += 1;
            }

            return readValue;
        }

        public void SaveLongText(string propertyName, string value)
        {
            if (_app is null)
            {
                throw new InvalidOperationException("Application is not initialized!");
            }

            if (Information.IsNothing(propertyName) || Operators.CompareString(propertyName, "", false) == 0)
            {
                throw new System.ArgumentException("Es wurde kein Eigenschaftsnamen übergeben!", nameof(propertyName));
            }

            if (Information.IsNothing(value) | Operators.CompareString(value, "", false) == 0)
            {
                throw new System.ArgumentException("Es wurde kein String übergeben!", nameof(value));
            }

            string saveValue;

            // If the string is larger than 50 you have to save it in intervalls
            int len = value.Length % 50;
            int subStringMaxIndex = (int)Math.Round((value.Length - len) / 50d);

            // saveValue contains the first 50 characters
            int i = 0;
            int loopTo = subStringMaxIndex - 1;
            for (i = 0; i <= loopTo; i++)
            {
                saveValue = value.Substring(i * 50, 50);
                SetSetting(propertyName + i.ToString(), saveValue);
            }

            if (len > 0)
            {
                // now the value is smaller than 50
                saveValue = value.Substring(subStringMaxIndex * 50, len);
                SetSetting(propertyName + subStringMaxIndex.ToString(), saveValue);
                // After this, subStringMaxIndex is the first index past the new text, which is
                // where the cleanup starts.
                subStringMaxIndex += 1;
            }

            // find out if there are other 50 character intervalls of the string thats already saved to remove them if necessary
            i = subStringMaxIndex;
            while (_app.AnlProperties.Exists(propertyName + i.ToString()))
            {
                _app.AnlProperties.Remove(_app.AnlProperties.FindById(propertyName + i.ToString(), this.Application.ClientNumber, this.Application.BusinessYearNr));
                i += 1;
            }
        }

        public int Print(string assetKey)
        {
            // Return codes: 0 success, -1 settings or data could not be loaded, -2 invalid
            // printer, -3 invalid arguments, -4 any other error.
            if (assetKey is null || string.IsNullOrEmpty(assetKey))
            {
                throw new ArgumentException("Anlage-Key darf nicht leer sein!", nameof(assetKey));
            }

            int returnValue = 0;
            // Stored in a field because GetDataFromSQL reads it while LoadSettings runs.
            _assetKey = assetKey;

            try
            {
                LoadSettings();
            }
            catch (Exception)
            {
                returnValue = -1; // could not load settings
                return returnValue;
            }

            try
            {
                // Here._pd object fires the printpagehandler event
                _pd.PrintPage += PrintPageHandler;
                _pd.Print();
            }
            catch (InvalidPrinterException)
            {
                returnValue = -2; // invalid printer
            }
            catch (ArgumentException)
            {
                returnValue = -3; // invalid arguments
            }
            catch (Exception)
            {
                returnValue = -4; // unknown error
            }
            finally
            {
                // Detached every time so that repeated calls do not stack handlers and print each
                // page several times.
                _pd.PrintPage -= PrintPageHandler;
            }
            return returnValue;
        }
    }
}
