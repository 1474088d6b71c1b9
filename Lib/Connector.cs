/*
 * Wraps ADO.NET access to one SQL Server database. The constructor loads the connection string
 * into the static sPath, which every property and query method reads, so a Connector must be
 * constructed before any call. Each query method opens its own connection, binds parameters from a
 * list of three-element ArrayLists built by array, runs the command and closes the connection. Any
 * exception inside a query method is caught and comes back as null or false instead of being
 * thrown.
 */
using System;
using System.Collections;
using System.Configuration;
using System.Data;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Data.SqlClient;

public class Connector
{
    /// <summary>
    /// Static, so it is shared by every instance and every request in the application domain. It
    /// stays empty until the first Connector is constructed, and each later construction writes the
    /// same configured value again.
    /// </summary>
    public static string sPath = "";
    public Connector()
    {
        string AbsolutePath = HttpContext.Current.Request.Url.AbsolutePath.ToString();
        sPath = System.Configuration.ConfigurationManager.ConnectionStrings["teltabex"].ConnectionString;
    }

    /// <summary>
    /// connection1 and conn each return a new, unopened connection on every read; the caller must
    /// open and close it.
    /// </summary>
    public SqlConnection connection1
    {
        get
        {
            SqlConnection connection = new SqlConnection();
            connection.ConnectionString = sPath;
            return connection;
        }
    }
    public SqlConnection conn
    {
        get
        {
            SqlConnection conn = new SqlConnection();
            conn.ConnectionString = sPath;
            return conn;
        }
    }
    /// <summary>
    /// Runs sql as text, or as a procedure name when isStoreProcedure is true, and fills one table
    /// from the first result set. A null entry value is sent as DBNull. Returns null on any
    /// failure, including a malformed param entry, so callers must test for null and not only for
    /// an empty table.
    /// </summary>
    public DataTable getData(string sql, ArrayList param, bool isStoreProcedure)
    {
        SqlConnection conn = new SqlConnection();
        conn.ConnectionString = sPath;
        DataTable tbl = new DataTable();
        try
        {
            conn.Open();
            SqlCommand cmd = new SqlCommand(sql, conn);
            if (isStoreProcedure)
            {
                cmd.CommandType = CommandType.StoredProcedure;
            }
            if (param != null)
            {
                for (int i = 0; i < param.Count; i++)
                {
                    ArrayList data = (ArrayList)param[i];
                    // The name is used exactly as given, so it must match the parameter in sql,
                    // for example "@Id".
                    cmd.Parameters.Add(data[0].ToString(), (SqlDbType)data[1]).Value = data[2] ?? DBNull.Value;
                }
            }
            SqlDataAdapter adapter = new SqlDataAdapter(cmd);
            adapter.Fill(tbl);
            conn.Close();
            return tbl;
        }
        catch
        {
            conn.Close();
            return null;
        }

    }

    /// <summary>
    /// Same flow as getData, but fills a DataSet, so each result set of a batch or procedure
    /// becomes its own table (Table, Table1, ...).
    /// </summary>
    public DataSet getDataDS(string sql, ArrayList param, bool isStoreProcedure)
    {

        SqlConnection conn = new SqlConnection();
        conn.ConnectionString = sPath;
        DataSet tbl = new DataSet();
        try
        {
            conn.Open();
            SqlCommand cmd = new SqlCommand(sql, conn);
            if (isStoreProcedure)
            {
                cmd.CommandType = CommandType.StoredProcedure;
            }
            if (param != null)
            {
                for (int i = 0; i < param.Count; i++)
                {
                    ArrayList data = (ArrayList)param[i];
                    cmd.Parameters.Add(data[0].ToString(), (SqlDbType)data[1]).Value = data[2] ?? DBNull.Value;
                }
            }
            SqlDataAdapter adapter = new SqlDataAdapter(cmd);
            adapter.Fill(tbl);
            conn.Close();
            return tbl;
        }
        catch
        {
            conn.Close();
            return null;
        }

    }
    /// <summary>
    /// Returns true only when at least one row is affected. No affected rows, suppressed row counts
    /// (ExecuteNonQuery then returns -1) and an exception all give false.
    /// </summary>
    public bool ExecuteQuery(string sql, ArrayList param, bool isStoreProcedure)
    {

        SqlConnection conn = new SqlConnection();
        conn.ConnectionString = sPath;
        try
        {
            conn.Open();

            SqlCommand cmd = new SqlCommand(sql, conn);
            if (isStoreProcedure)
            {
                cmd.CommandType = CommandType.StoredProcedure;
            }
            if (param != null)
            {
                for (int i = 0; i < param.Count; i++)
                {
                    ArrayList data = (ArrayList)param[i];
                    cmd.Parameters.Add(data[0].ToString(), (SqlDbType)data[1]).Value = data[2] ?? DBNull.Value;
                }
            }
            int result = cmd.ExecuteNonQuery();
            if (result > 0)
            {
                conn.Close();
                return true;
            }
            conn.Close();
            return false;

        }
        catch
        {
            conn.Close();
            return false;
        }

    }

    /// <summary>
    /// Null means either an empty result or a caught exception, while a database NULL comes back as
    /// DBNull.Value.
    /// </summary>
    public Object getValue(String sql, ArrayList param, bool isStoreProcedure)
    {
        SqlConnection conn = new SqlConnection();
        conn.ConnectionString = sPath;
        try
        {
            conn.Open();
            SqlCommand cmd = new SqlCommand(sql, conn);
            if (isStoreProcedure)
            {
                cmd.CommandType = CommandType.StoredProcedure;
            }
            if (param != null)
            {
                for (int i = 0; i < param.Count; i++)
                {
                    ArrayList data = (ArrayList)param[i];
                    cmd.Parameters.Add(data[0].ToString(), (SqlDbType)data[1]).Value = data[2] ?? DBNull.Value;
                }
            }
            Object ob = cmd.ExecuteScalar();
            conn.Close();
            return ob;
        }
        catch
        {
            conn.Close();
            return null;

        }
    }

    public ArrayList array(string str, SqlDbType type, object content)
    {
        ArrayList array = new ArrayList();
        array.Add(str);
        array.Add(type);
        array.Add(content);
        return array;
    }

}
