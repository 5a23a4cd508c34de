// Stand-in for Microsoft Access's Application object and its DAO database and recordsets. It is not
// Access or Jet: with only the members that MDB konverteris calls, it opens the given database file as
// SQLite (Mono.Data.Sqlite) and runs the SQL there. NULL comes back as DBNull, whole numbers as Int32
// (Jet's Long Integer), text as string.
using System;
using Mono.Data.Sqlite;

namespace Microsoft.Office.Interop.Access
{
    public class Application
    {
        private SqliteConnection connection;

        // A missing file is an error, as in Access, rather than a new empty database.
        public void OpenCurrentDatabase(string filepath)
        {
            connection = new SqliteConnection("Data Source=" + filepath + ";FailIfMissing=True");
            connection.Open();
        }

        public Database CurrentDb() => new Database(connection);

        public void CloseCurrentDatabase()
        {
            connection.Close();
            connection = null;
        }

        public void Quit()
        {
            connection?.Close();
        }
    }

    public class Database
    {
        private readonly SqliteConnection connection;

        public Database(SqliteConnection connection)
        {
            this.connection = connection;
        }

        public Recordset OpenRecordset(string Name)
        {
            SqliteCommand command = new SqliteCommand(Name, connection);
            return new Recordset(command.ExecuteReader());
        }
    }

    // Stands on its first row when opened; EOF once MoveNext has passed the last.
    public class Recordset
    {
        private readonly SqliteDataReader reader;

        public Recordset(SqliteDataReader reader)
        {
            this.reader = reader;
            EOF = !reader.Read();
        }

        public bool EOF { get; private set; }

        public Fields Fields => new Fields(reader);

        public void MoveNext()
        {
            EOF = !reader.Read();
        }

        public void Close()
        {
            reader.Close();
        }
    }

    public class Fields
    {
        private readonly SqliteDataReader reader;

        public Fields(SqliteDataReader reader)
        {
            this.reader = reader;
        }

        public Field this[string name] => new Field(reader[name]);
    }

    public class Field
    {
        public Field(object value)
        {
            Value = value is long number ? (object)checked((int)number) : value;
        }

        public object Value { get; }
    }
}
