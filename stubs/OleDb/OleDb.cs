// Stand-in for the Jet OLE DB provider, which is Windows-only: the members of System.Data.OleDb
// that MDBData calls, compiled into the program off Windows (its types win over System.Data's,
// with warning CS0436). It understands "SELECT * FROM T [WHERE C = ?] [ORDER BY C]" and hands
// the reading of the table to the npm package mdb-reader on Node (read-table.mjs).
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;

namespace System.Data.OleDb
{
    public class OleDbConnection : IDisposable
    {
        internal readonly string FileName;

        public OleDbConnection(string connectionString)
        {
            Match source = Regex.Match(connectionString, @"data source=([^;]*)", RegexOptions.IgnoreCase);
            FileName = source.Groups[1].Value.Trim();
        }

        /// <summary>
        /// Open only checks that the file exists in this stub; OleDbConnection.Open actually opens
        /// the database.
        /// </summary>
        public void Open()
        {
            if (!File.Exists(FileName))
                throw new FileNotFoundException("Could not find file '" + FileName + "'.");
        }

        /// <summary>
        /// Dispose does nothing in this stub, unlike OleDbConnection.Dispose, which closes the
        /// connection.
        /// </summary>
        public void Dispose()
        {
        }
    }

    public class OleDbParameterCollection
    {
        internal readonly List<object> Values = new List<object>();

        /// <summary>Parameters are bound by position to the "?" marks, so the name is not used.</summary>
        public void AddWithValue(string parameterName, object value)
        {
            // AddWithValue returns nothing here, unlike the library method, which returns the
            // added OleDbParameter.
            Values.Add(value);
        }
    }

    public class OleDbCommand
    {
        internal readonly string CommandText;
        internal readonly OleDbConnection Connection;
        public OleDbParameterCollection Parameters { get; } = new OleDbParameterCollection();

        public OleDbCommand(string commandText, OleDbConnection connection)
        {
            CommandText = commandText;
            Connection = connection;
        }
    }

    public class OleDbDataAdapter
    {
        private readonly OleDbCommand command;

        public OleDbDataAdapter(OleDbCommand selectCommand)
        {
            command = selectCommand;
        }

        /// <summary>Fills the table with the rows that the command selects; returns how many.</summary>
        public int Fill(DataTable dataTable)
        {
            Match sql = Regex.Match(command.CommandText,
                @"^\s*SELECT\s+\*\s+FROM\s+(\w+)(?:\s+WHERE\s+(\w+)\s*=\s*\?)?(?:\s+ORDER\s+BY\s+(\w+))?\s*$", RegexOptions.IgnoreCase);
            // Any other query throws NotSupportedException in this stub, where the provider would
            // run it as SQL.
            if (!sql.Success)
                throw new NotSupportedException("The OleDb stand-in cannot run: " + command.CommandText);

            string[] lines = ReadTable(command.Connection.FileName, sql.Groups[1].Value);
            foreach (string column in lines[0].Split('\t'))
            {
                string[] nameType = column.Split(':');
                dataTable.Columns.Add(Uri.UnescapeDataString(nameType[0]), Type.GetType("System." + nameType[1]));
            }
            IEnumerable<object[]> rows = lines.Skip(1).Select(line => line.Split('\t')
                .Select((field, i) => ParseValue(field, dataTable.Columns[i].DataType)).ToArray());
            if (sql.Groups[2].Success)
            {
                int where = dataTable.Columns.IndexOf(sql.Groups[2].Value);
                object wanted = Convert.ChangeType(command.Parameters.Values[0], dataTable.Columns[where].DataType);
                rows = rows.Where(row => wanted.Equals(row[where]));
            }
            if (sql.Groups[3].Success)
            {
                int order = dataTable.Columns.IndexOf(sql.Groups[3].Value);
                rows = rows.OrderBy(row => row[order] is DBNull ? null : row[order], Comparer<object>.Default);
            }
            int count = 0;
            foreach (object[] row in rows)
            {
                dataTable.Rows.Add(row);
                count++;
            }
            return count;
        }

        /// <summary>A value as read-table.mjs writes it, converted to its column's type.</summary>
        private static object ParseValue(string field, Type type)
        {
            string text = field.Substring(1);
            switch (field[0])
            {
                case 'N': return DBNull.Value;
                case 'B': return text == "1";
                case 'S': return Uri.UnescapeDataString(text);
                default: return Convert.ChangeType(double.Parse(text, Globalization.CultureInfo.InvariantCulture), type);
            }
        }

        private static string[] ReadTable(string fileName, string tableName)
        {
            string script = typeof(OleDbDataAdapter).Assembly.GetCustomAttributes<AssemblyMetadataAttribute>()
                .First(attribute => attribute.Key == "MdbReaderScript").Value;
            ProcessStartInfo start = new ProcessStartInfo("node", "\"" + script + "\" \"" + fileName + "\" \"" + tableName + "\"")
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
                RedirectStandardError = true,
            };
            using (Process node = Process.Start(start))
            {
                string output = node.StandardOutput.ReadToEnd();
                string error = node.StandardError.ReadToEnd();
                node.WaitForExit();
                // A failed read gives InvalidOperationException here, where the Jet provider
                // throws OleDbException.
                if (node.ExitCode != 0)
                    throw new InvalidOperationException("Unrecognized database format '" + fileName + "': " + error.Trim());
                return output.TrimEnd('\n').Split('\n');
            }
        }
    }
}
