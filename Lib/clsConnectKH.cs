/*
 * Formats store contact details as an HTML list and adds typed parameters to ADO.NET commands.
 * Contact output reads only the first row of the first table. Each parameter helper adds a
 * parameter named "@" plus the given text and returns the same command, so calls can be chained.
 */
using System;
using System.Data.SqlClient;
using System.Web;

public class clsConnectKH
{
    public clsConnectKH()
    { }
    /// <summary>
    /// DS.Tables[0] must have at least one row, because Rows[0] is read without a check. A field is
    /// printed only when its text is non-empty and not "N/A", and every value is HTML-encoded.
    /// DataRow column names are case-insensitive, so "fax" and "email" match any casing.
    /// </summary>
    public string DisplayText(System.Data.DataSet DS)
    {
        string s = "<ul>";
        if (DS.Tables[0].Rows[0]["VietName"].ToString().Length > 0
            && !DS.Tables[0].Rows[0]["VietName"].ToString().Equals("N/A"))
        {
            s = s + "<li> <font style=";
            s += "'font-size:13.5px'>";
            s = s + "<strong>" + HttpUtility.HtmlEncode(DS.Tables[0].Rows[0]["VietName"].ToString()) + " </strong></font></li>";
        }

        if (DS.Tables[0].Rows[0]["Address"].ToString().Length > 0
            && !DS.Tables[0].Rows[0]["Address"].ToString().Equals("N/A"))
        {
            s = s + "<li>Địa chỉ : <strong>" + HttpUtility.HtmlEncode(DS.Tables[0].Rows[0]["Address"].ToString()) + "</strong> </li>";
        }

        if (DS.Tables[0].Rows[0]["Tel"].ToString().Length > 0
            && !DS.Tables[0].Rows[0]["Tel"].ToString().Equals("N/A"))
        {
            s = s + "<li>Điện thoại : <strong>" + HttpUtility.HtmlEncode(DS.Tables[0].Rows[0]["Tel"].ToString()) + " </strong> </li>";
        }

        if (DS.Tables[0].Rows[0]["fax"].ToString().Length > 0
            && !DS.Tables[0].Rows[0]["fax"].ToString().Equals("N/A"))
        {
            s = s + "<li>Fax : <strong>" + HttpUtility.HtmlEncode(DS.Tables[0].Rows[0]["fax"].ToString()) + " </strong> </li>";
        }

        if (DS.Tables[0].Rows[0]["email"].ToString().Length > 0
            && !DS.Tables[0].Rows[0]["email"].ToString().Equals("N/A"))
        {
            s = s + "<li>Email : <a href='mailto:" + HttpUtility.HtmlEncode(DS.Tables[0].Rows[0]["email"].ToString()) + "'><strong>" + HttpUtility.HtmlEncode(DS.Tables[0].Rows[0]["email"].ToString()) + " </strong></a> </li>";
        }

        if (DS.Tables[0].Rows[0]["Url"].ToString().Length > 0
            && !DS.Tables[0].Rows[0]["Url"].ToString().Equals("N/A"))
        {
            // Spaces are removed before splitting on commas, so "a.com, b.com" yields two links
            // separated by " ,". TrimEnd then strips the final comma but leaves its space.
            string sUrl = DS.Tables[0].Rows[0]["Url"].ToString().Replace(" ", "");
            char[] cSplit = { ',' };
            string[] arrayCharValues = sUrl.Split(cSplit);
            sUrl = "";
            for (int i = 0; i < arrayCharValues.Length; i++)
            {
                sUrl = sUrl + "<a href='" + clsConnect.LinkTarget(arrayCharValues[i]) + "'>" + HttpUtility.HtmlEncode(arrayCharValues[i]) + "</a> ,";
            }
            sUrl = sUrl.TrimEnd(cSplit);

            s = s + "<li>Website : <strong>" + sUrl + "</strong> </li>";
        }

        s += "</ul>";
        return s;
    }

    public SqlDataAdapter SD1(SqlDataAdapter Cmd, int Id_Stores)
    {
        Cmd.SelectCommand.CommandType = System.Data.CommandType.StoredProcedure;
        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Stores", System.Data.SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id_Stores"].Value = Id_Stores;
        return Cmd;
    }

    /// <summary>
    /// SetValueI and SetValueN add an Int or NVarChar parameter of size iNum. In SetValueN, the
    /// argument called Id_Stores carries the string value.
    /// </summary>
    public SqlCommand SetValueI(SqlCommand Cmd, int Id_Stores, string sText, int iNum)
    {
        Cmd.Parameters.Add(new SqlParameter("@" + sText, System.Data.SqlDbType.Int, iNum));
        Cmd.Parameters["@" + sText].Value = Id_Stores;
        return Cmd;
    }
    public SqlCommand SetValueN(SqlCommand Cmd, string Id_Stores, string sText, int iNum)
    {
        Cmd.Parameters.Add(new SqlParameter("@" + sText, System.Data.SqlDbType.NVarChar, iNum));
        Cmd.Parameters["@" + sText].Value = Id_Stores;
        return Cmd;
    }
    public SqlCommand SetValueNT(SqlCommand Cmd, string sText, string sMessage)
    {
        // NText takes no size. Only "\r\n" pairs become <br>, so "a\r\nb" is stored as "a<br>b"
        // while a lone "\n" is kept.
        Cmd.Parameters.Add(new SqlParameter("@" + sText, System.Data.SqlDbType.NText));
        Cmd.Parameters["@" + sText].Value = sMessage.Replace("\r\n", "<br>");
        return Cmd;
    }

}
