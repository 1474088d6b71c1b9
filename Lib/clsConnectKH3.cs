/*
 * Renders store-page HTML from SQL Server data and supplies the connection, query-parameter,
 * price, pager and search-condition helpers that rendering relies on. Each instance owns one
 * SqlConnection whose string the constructor reads from configuration during an HTTP request, plus
 * a clsFindKH3 that resolves image paths for the list renderers. The Add…Parameter(s) methods set
 * a SqlDataAdapter to call a stored procedure with named parameters and hand the same adapter
 * back; render methods take a filled DataSet or DataTable and, for lists, an inclusive start and
 * end row index. Display code treats the text "N/A" as a missing value.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Web;
using System.Data.OleDb;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Configuration;

public class clsConnectKH3
{
    /// <summary>
    /// sPath is static and shared by every instance; the Conn initializer runs before the
    /// constructor body, so Conn starts with whatever sPath held then, and the constructor
    /// overwrites ConnectionString on each construction.
    /// </summary>
    public static string sPath = "";
    public SqlConnection Conn = new SqlConnection(sPath);
    /// <summary>
    /// Image-path resolver used by DisplayRecord, DisplayRecord1, DisplayRecord2,
    /// DisplayPromotionRecords and BuildNewsDetail.
    /// </summary>
    clsFindKH3 cF = new clsFindKH3();
    /// <summary>
    /// Needs HttpContext.Current, because it reads the request URL, and a "gach-my-prinovia"
    /// connection string entry; without either it throws NullReferenceException.
    /// </summary>
    public clsConnectKH3()
    {

        string path = HttpContext.Current.Request.Url.AbsolutePath;
        sPath = System.Configuration.ConfigurationManager.ConnectionStrings["gach-my-prinovia"].ConnectionString;
        Conn.ConnectionString = sPath;
    }
    /// <summary>
    /// Lists every dvt_LoadNews row for the store as a title link to L=ChiTietTT; returns "" when
    /// there are none and "Error" on any exception, after closing Conn.
    /// </summary>
    public string LoadNews1(int Id_Stores)
    {
        string sText;

        try
        {
            SqlDataAdapter Cmd = new SqlDataAdapter("dvt_LoadNews", Conn);
            Cmd = AddStoreParameter(Cmd, Id_Stores);

            DataSet DS = new DataSet();
            Cmd.Fill(DS, "Table");
            if (DS.Tables["Table"].Rows.Count > 0)
            {
                int i;
                sText = "<div class='title'><span class='news'>TIN TỨC</span></div>";
                sText += "<div class='newscont'>";
                int G = DS.Tables["Table"].Rows.Count - 1;

                sText += "<ul>";
                for (i = 0; i <= G; i++)
                {
                    sText += "<li><a href=?L=ChiTietTT&DMTT=@&DSTT=" + DS.Tables["Table"].Rows[i]["id"] + " class='organre'>" + DS.Tables["Table"].Rows[i]["Title"] + "</a></li>";
                }
                sText += "</ul>";
                sText += "</div>";
            }
            else
            {
                sText = "";
            }
        }
        catch (Exception err)
        {
            Conn.Close();
            sText = "Error";
        }
        return sText;
    }

    /// <summary>
    /// Returns the text after the last '/': "/store/a/Default.aspx" gives "Default.aspx", a string
    /// with no slash comes back whole, and a trailing slash gives "".
    /// </summary>
    public string GetPageName(string StrText)
    {
        String url = StrText;
        int x = url.LastIndexOf("/");
        if (x >= 0)
        {
            return url.Substring(x + 1);
        }
        return url;
    }

    /// <summary>
    /// Builds search-result pager links: a previous arrow when nPage &gt; 1, pages 1 to nPageEnd
    /// with the current one as bold [n], and a next arrow when nPage &lt; nPageCount. Only the
    /// previous link uses L; the numbered and next links always use L=Search. Example: nPage 2,
    /// nPageEnd 3, nPageCount 5 gives previous to 1, then 1, [2], 3, then next to 3.
    /// </summary>
    public string BuildPager(String L, Int32 nPage, String Id_Stores, String StyleFind, string Script_Name, Int32 NumPage, Int16 MODE_RESULTS, Int32 nPageCount, Int32 nPageEnd)
    {
        string sText = "";
        Int32 i;

        if (nPage > 1)
        {
            sText += "<A HREF=?L=" + L + "&ST=" + StyleFind + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage - 1).ToString() + "><img src='images/first.gif' border=0 style='vertical-align:bottom' /></A> ";
        }

        for (i = 1; i <= nPageEnd; i++)
        {
            if (i == nPage)
            {
                sText = sText + "<b>[" + i.ToString() + "]</b> ";
            }
            else
            {
                sText += "<A HREF=?L=Search&ST=" + StyleFind + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + i.ToString() + ">" + i.ToString() + "</A> ";
            }
        }

        if (nPage < nPageCount)
        {
            sText += "<A HREF=?L=Search&ST=" + StyleFind + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage + 1).ToString() + "><img src='images/last.gif' border=0 style='vertical-align:bottom' /></A> ";
        }
        return sText;
    }
    /// <summary>
    /// Formats a price with the current culture. For VND the pattern ###,###,### adds group
    /// separators and no decimals; because every digit is optional, zero formats as "", which is
    /// why callers test Length &gt; 0. Other units use the currency format with each '.' turned
    /// into ','. Under en-US: 1250000 VND gives "1,250,000"; 12.5 USD gives "$12.50", then
    /// "$12,50".
    /// </summary>
    public string SetPrice(Object sPrice, String sUnitPrice)
    {
        String sPricr;
        if (sUnitPrice == "VND")
        {
            sPricr = String.Format("{0:###,###,###}", sPrice);
        }
        else
        {
            sPricr = String.Format("{0:C}", sPrice);
            sPricr = sPricr.Replace(".", ",");
        }
        return sPricr;
    }
    /// <summary>
    /// Renders rows nStart to nEnd of DT, both inclusive, so nEnd must be below DT.Rows.Count. Each
    /// item has a checkbox, a 100x100 image, name, update date, price and short detail, linked to
    /// L=ChiTietSP. The price line appears only when SetPrice returns text and the raw NewPrice
    /// converts to a number above 0.1; otherwise "N/A" suppresses it.
    /// </summary>
    public string DisplayRecord(Int32 nStart, Int32 nEnd, DataTable DT, String Script_Name, int Id_Stores, int FlagDetail, string strSearch)
    {
        string sPathImages;
        string sPrice;
        string sText = "";
        Int32 i;
        string strS;
        for (i = nStart; i <= nEnd; i++)
        {
            sPathImages = cF.ProductImagePathFromTable(DT, i);
            sPrice = SetPrice(DT.Rows[i]["NewPrice"], DT.Rows[i]["UnitPrice"].ToString());
            if (sPrice.Length > 0)
            {
                if (Convert.ToDouble(DT.Rows[i]["NewPrice"]) > 0.1)
                {
                    sPrice += " " + DT.Rows[i]["UnitPrice"];
                }
                else
                {
                    sPrice = "N/A";
                }
            }
            else
            {
                sPrice = "N/A";
            }
            sText += "<div class='item-padding'></div>";
            sText += "<div class='item-e-store-list'>";
            sText +=
            "<table width='100%'>";
            sText += "<tr>";
            sText += "<td width=10 valign='middle'><input type='checkbox' name='checkbox' id='checkbox' /></td>";
            sText += "<td width=100 height=100 class='imaborder'><a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString() + "'><img border=0 src='" + sPathImages + "' width=100 height=100 /></a></td>";
            sText += "<td width=10> </td>";
            sText += "<td valign='top'>";
            sText += "<span class='item-name'><a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString() + "'>" + DT.Rows[i]["Name"].ToString() + " </a></span><br />";

            // AppSettings["ShowTime"] must exist, since a missing key makes Equals throw
            // NullReferenceException. "0" shows the row's DateCreate; any other value shows
            // today's date as day/month/year without zero padding.
            if (ConfigurationManager.AppSettings["ShowTime"].Equals("0"))
            {
                sText += "<a class='update'>Cập nhật: " + DT.Rows[i]["DateCreate"] + "</a><br />";
            }
            else
            {
                sText += "<a class='update'>Cập nhật: " + System.DateTime.Now.Day + "/" + System.DateTime.Now.Month + "/" + System.DateTime.Now.Year + "</a><br />";
            }

            if (!sPrice.Equals("N/A"))
            {
                sText += "Giá tham khảo:  <span class='estore-name'><a>" + sPrice + "</a></span><br />";
            }

            // With FlagDetail 1, each exact, case-sensitive occurrence of strSearch (double quotes
            // removed) in ShortDetail is wrapped in blue. strSearch must not be null, and with
            // FlagDetail 1 it must keep a character once quotes are removed, because
            // String.Replace throws ArgumentException on an empty search string.
            strS = strSearch.Replace("\"", "");
            sText += (FlagDetail == 1 ? DT.Rows[i]["ShortDetail"].ToString().Replace(strS, "<font color='blue'>" + strS + "</font>") : DT.Rows[i]["ShortDetail"].ToString()) + "<br />";

            sText += "<a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString() + "'><b>Xem chi tiết</b></a>";
            sText += "</td>";
            sText += "</tr></table>";
            sText += "</div>";
        }
        return sText;
    }
    /// <summary>
    /// Same list layout as DisplayRecord without search highlighting; it tests the price by parsing
    /// SetPrice's text, shows today's date through ToShortDateString, and gives each image an id
    /// equal to the row id.
    /// </summary>
    public string DisplayRecord1(Int32 nStart, Int32 nEnd, DataTable DT, String Script_Name, int Id_Stores)
    {
        string sPathImages;
        string sPrice;
        string sText = "";
        Int32 i;
        for (i = nStart; i <= nEnd; i++)
        {
            sPathImages = cF.ProductImagePathFromTable(DT, i);
            sPrice = SetPrice(DT.Rows[i]["NewPrice"], DT.Rows[i]["UnitPrice"].ToString());
            if (sPrice.Length > 0)
            {
                // Removing dots first lets dot-grouped text such as "1.250.000" parse as 1250000
                // before the 0.1 test.
                if (double.Parse(sPrice.Replace(".", "")) > 0.1)
                {
                    sPrice += " " + DT.Rows[i]["UnitPrice"];
                }
                else
                {
                    sPrice = "N/A";
                }
            }
            else
            {
                sPrice = "N/A";
            }
            sText += "<div class='item-padding'></div>";
            sText += "<div class='item-e-store-list'>";
            sText +=
            "<table width='100%'>";
            sText += "<tr>";
            sText += "<td width=10 valign='middle'><input type='checkbox' name='checkbox' id='checkbox' /></td>";
            sText += "<td width=100 height=100 class='imaborder'><a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"] + "&DSSP=" + DT.Rows[i]["id"] + "'><img id=" + DT.Rows[i]["id"] + " border=0 src='" + sPathImages + "' width=100 height=100 /></a></td>";
            sText += "<td width=10> </td>";
            sText += "<td valign='top'>";
            sText += "<span class='item-name'><a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"] + "&DSSP=" + DT.Rows[i]["id"] + "'>" + DT.Rows[i]["Name"] + " </a></span><br />";
            if (ConfigurationManager.AppSettings["ShowTime"].Equals("0"))
            {
                sText += "<a class='update'>Cập nhật: " + DT.Rows[i]["DateCreate"] + "</a><br />";
            }
            else
            {
                sText += "<a class='update'>Cập nhật: " + System.DateTime.Now.ToShortDateString() + "</a><br />";
            }
            if (!sPrice.Equals("N/A"))
            {
                sText += "Giá tham khảo:  <span class='estore-name'><a>" + sPrice + "</a></span><br />";
            }
            sText += DT.Rows[i]["ShortDetail"] + "<br />";
            sText += "<a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"] + "&DSSP=" + DT.Rows[i]["id"] + "'><b>Xem chi tiết</b></a>";
            sText += "</td>";
            sText += "</tr></table>";
            sText += "</div>";
        }
        return sText;
    }
    /// <summary>
    /// Pager for a product category: every link carries L, DMSP=Id_Global, N, Mode and Page, and
    /// greyed &lt;&lt; or &gt;&gt; marks stand in for a missing previous or next page. Page numbers
    /// run from 1 to nPageEnd; nPageCount only decides the next arrow.
    /// </summary>
    public String BuildPagerWithProduct(String L, Int32 nPage, String Id_Stores, string Script_Name, Int32 NumPage, Int16 MODE_RESULTS, Int32 nPageCount, Int32 nPageEnd, Int32 Id_Global)
    {
        String sText = "";
        Int32 i;
        if (nPage > 1)
        {
            sText += "<A HREF=?L=" + L + "&DMSP=" + Id_Global + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage - 1).ToString() + "><img src='images/first.gif' border=0 style='vertical-align:bottom' /></A> ";
        }
        else
        {
            sText += "<font color=#CCCCCC><<</font> ";
        }
        for (i = 1; i <= nPageEnd; i++)
        {
            if (i == nPage)
            {
                sText = sText + "<b>[" + i.ToString() + "]</b> ";
            }
            else
            {
                sText += "<A HREF=?L=" + L + "&DMSP=" + Id_Global + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + i.ToString() + ">" + i.ToString() + "</A> ";
            }
        }
        if (nPage < nPageCount)
        {
            sText += "<A HREF=?L=" + L + "&DMSP=" + Id_Global + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage + 1).ToString() + "><img src='images/last.gif' border=0 style='vertical-align:bottom' /></A> ";
        }
        else
        {
            sText += "<font color=#CCCCCC>>></font>";
        }
        return sText;
    }
    public SqlDataAdapter AddStoreProductParameters(SqlDataAdapter Cmd, int Id_Stores, int Id_Global)
    {
        Cmd.SelectCommand.CommandType = CommandType.StoredProcedure;
        if (Id_Stores > 0)
        {
            Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Store", SqlDbType.Int, 4));
            Cmd.SelectCommand.Parameters["@Id_Store"].Value = Id_Stores;
        }
        if (Id_Global > 0)
        {
            Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Global", SqlDbType.Int, 4));
            Cmd.SelectCommand.Parameters["@Id_Global"].Value = Id_Global;
        }
        return Cmd;
    }
    /// <summary>
    /// Writes the range line from the page number, the page size read from the DropDownList's Text,
    /// and the record count. With size 10 and 45 records, page 3 gives 21-30 and page 5 gives
    /// 41-45, because 50 is not below 45. Page 1 always shows 1-size, so 4 records still show 1-10.
    /// DDListNPage must be a DropDownList with an integer Text, or the cast or int.Parse throws.
    /// </summary>
    public string DisplayTotalRec(Int32 nPage, Object DDListNPage, int nRecCount)
    {
        if (nPage > 1)
        {
            if ((nPage * int.Parse(((DropDownList)DDListNPage).Text)) < nRecCount)
            {
                return ("Hiển thị  <b>" + ((nPage * int.Parse(((DropDownList)DDListNPage).Text)) - int.Parse(((DropDownList)DDListNPage).Text) + 1) + "-" + (nPage * int.Parse(((DropDownList)DDListNPage).Text)) + "</b>  trong tổng số <b>" + nRecCount + "</b> sản phẩm");
            }
            else
            {
                return ("Hiển thị  <b>" + ((nPage * int.Parse(((DropDownList)DDListNPage).Text)) - int.Parse(((DropDownList)DDListNPage).Text) + 1) + "-" + nRecCount + "</b>  trong tổng số <b>" + nRecCount + "</b> sản phẩm");
            }
        }
        else
        {
            return ("Hiện thị  <b>1-" + ((DropDownList)DDListNPage).Text + "</b>  trong trang số <b>" + nRecCount + "</b> sản phẩm");
        }
    }
    /// <summary>
    /// obj must be an HtmlControl, or the cast throws InvalidCastException.
    /// </summary>
    public void AddHtmlAttribute(Object obj, string S1, string S2)
    {
        ((HtmlControl)obj).Attributes.Add(S1, S2);
    }

    /// <summary>
    /// Same pager shape as BuildPagerWithProduct, but its links carry only L, Mode and Page.
    /// </summary>
    public string BuildPagerSimple(String L, Int32 nPage, String Id_Stores, string Script_Name, Int16 MODE_RESULTS, Int32 nPageCount, Int32 nPageEnd)
    {
        String sText = "";
        Int32 i;
        if (nPage > 1)
        {
            sText += "<A HREF=?L=" + L + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage - 1).ToString() + "><img src='images/first.gif' border=0 style='vertical-align:bottom' /></A> ";
        }
        else
        {
            sText = "<font color=#CCCCCC><<</font> ";
        }

        for (i = 1; i <= nPageEnd; i++)
        {
            if (i == nPage)
            {
                sText = sText + "<b>[" + i.ToString() + "]</b> ";
            }
            else
            {
                sText += "<A HREF=?L=" + L + "&Mode=" + MODE_RESULTS + "&Page=" + i.ToString() + ">" + i.ToString() + "</A> ";
            }
        }

        if (nPage < nPageCount)
        {
            sText += "<A HREF=?L=" + L + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage + 1).ToString() + "><img src='images/last.gif' border=0 style='vertical-align:bottom' /></A> ";
        }
        else
        {
            sText += "<font color=#CCCCCC>>></font>";
        }
        return sText;
    }
    /// <summary>
    /// Renders news rows nStart to nEnd inclusive with a 98x98 image from NewEventImagePath, title,
    /// PostTime and ShortContent, each linked to L=ChiTietTT by row id.
    /// </summary>
    public string DisplayRecord2(Int32 nStart, Int32 nEnd, DataTable DT, String Script_Name, int Id_Stores)
    {
        string sPathImages;
        string sText = "";
        Int32 i;
        for (i = nStart; i <= nEnd; i++)
        {
            sPathImages = cF.NewEventImagePath(DT, i);
            sText += "<div class='box-float-left'>";
            sText += "<a href='?L=ChiTietTT&DMTT=@&DSTT=" + DT.Rows[i]["id"] + "'><img src='" + sPathImages + "' width=98 height=98 border=0 align='left' class='border-item' /></a>";
            sText += "<a href='?L=ChiTietTT&DMTT=@&DSTT=" + DT.Rows[i]["id"] + "'><b>" + DT.Rows[i]["Title"] + " </b><br/></a>";
            sText += "<a class='date-update'>Cập nhật: " + DT.Rows[i]["PostTime"] + "</a><br/>";
            sText += "<span>" + DT.Rows[i]["ShortContent"] + "<span class='link-organre'><a href='?L=ChiTietTT&DMTT=@&DSTT=" + DT.Rows[i]["id"] + "'>xem chi tiết</a></span><br/></span></div>";
            sText += "<div class='padding'></div>";
        }
        return sText;
    }
    public SqlDataAdapter AddStoreParameter(SqlDataAdapter Cmd, int Id_Stores)
    {
        Cmd.SelectCommand.CommandType = CommandType.StoredProcedure;
        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id_Stores"].Value = Id_Stores;
        return Cmd;
    }
    /// <summary>
    /// SetValueI, SetValueN and SetValueNT each add a parameter named "@" + sText with the given
    /// type and return the same command, so calls can be chained.
    /// </summary>
    public SqlCommand SetValueI(SqlCommand Cmd, int Id_Stores, string sText, int iNum)
    {
        Cmd.Parameters.Add(new SqlParameter("@" + sText, SqlDbType.Int, iNum));
        Cmd.Parameters["@" + sText].Value = Id_Stores;
        return Cmd;
    }
    public SqlCommand SetValueN(SqlCommand Cmd, string Id_Stores, string sText, int iNum)
    {
        Cmd.Parameters.Add(new SqlParameter("@" + sText, SqlDbType.NVarChar, iNum));
        Cmd.Parameters["@" + sText].Value = Id_Stores;
        return Cmd;
    }
    /// <summary>
    /// Each CRLF pair is stored as &lt;br&gt;, so the message is saved ready for HTML; a bare LF is
    /// left as it is, and a null sMessage throws NullReferenceException.
    /// </summary>
    public SqlCommand SetValueNT(SqlCommand Cmd, string sText, string sMessage)
    {
        Cmd.Parameters.Add(new SqlParameter("@" + sText, SqlDbType.NText));
        Cmd.Parameters["@" + sText].Value = sMessage.Replace("\r\n", "<br>");
        return Cmd;
    }
    /// <summary>
    /// Builds the contact list from the first row of table 0, which must exist. Each field is
    /// listed only when its text is non-empty and not exactly "N/A", compared case-sensitively.
    /// DataRow lookups by column name ignore case, so "fax" and "email" still match columns cased
    /// differently.
    /// </summary>
    public string DisplayText(DataSet DS)
    {
        string sText = "<ul>";
        if (DS.Tables[0].Rows[0]["VietName"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["VietName"].ToString().Equals("N/A"))
        {
            sText += "<li> <font style='font-size:13.5px'><strong>" + DS.Tables[0].Rows[0]["VietName"].ToString() + " </strong></font></li>";
        }
        if (DS.Tables[0].Rows[0]["Address"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["Address"].ToString().Equals("N/A"))
        {
            sText += "<li>Địa chỉ : <strong>" + DS.Tables[0].Rows[0]["Address"].ToString() + "</strong> </li>";
        }
        if (DS.Tables[0].Rows[0]["Tel"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["Tel"].ToString().Equals("N/A"))
        {
            sText += "<li>Điện thoại : <strong>" + DS.Tables[0].Rows[0]["Tel"].ToString() + " </strong> </li>";
        }
        if (DS.Tables[0].Rows[0]["fax"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["fax"].ToString().Equals("N/A"))
        {
            sText += "<li>Fax : <strong>" + DS.Tables[0].Rows[0]["fax"].ToString() + " </strong> </li>";
        }
        if (DS.Tables[0].Rows[0]["email"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["email"].ToString().Equals("N/A"))
        {
            sText += "<li>Email : <a href='mailto:" + DS.Tables[0].Rows[0]["email"].ToString() + "'><strong>" + DS.Tables[0].Rows[0]["email"].ToString() + " </strong></a> </li>";
        }
        if (DS.Tables[0].Rows[0]["Url"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["Url"].ToString().Equals("N/A"))
        {
            // Url may hold several addresses: spaces are removed, the text is split on commas, and
            // each piece becomes a link followed by " ,"; TrimEnd then drops only the final comma.
            // Example: "x, y" yields a link x, then " ,", then a link y and a trailing space.
            String sText1 = DS.Tables[0].Rows[0]["Url"].ToString().Replace(" ", "");
            char[] delimitChars = { ',' };
            String[] Words = sText1.Split(delimitChars);
            sText1 = "";
            for (int k = 0; k < Words.Length; k++)
            {
                sText1 += "<a href='" + Words[k] + "'>" + Words[k] + "</a> ,";
            }
            sText1 = sText1.TrimEnd(delimitChars);
            sText += "<li>Website : <strong>" + sText1 + "</strong> </li>";
        }
        sText += "</ul>";
        return sText;
    }
    /// <summary>
    /// Shorter DisplayText listing only Tel and email under the same empty and "N/A" rule.
    /// </summary>
    public string DisplaySDTEmail(DataSet DS)
    {
        string sText = "<ul>";
        if (DS.Tables[0].Rows[0]["Tel"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["Tel"].ToString().Equals("N/A"))
        {
            sText += "<li>Điện thoại : <strong>" + DS.Tables[0].Rows[0]["Tel"].ToString() + " </strong> </li>";
        }
       if (DS.Tables[0].Rows[0]["email"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["email"].ToString().Equals("N/A"))
        {
            sText += "<li>Email : <a href='mailto:" + DS.Tables[0].Rows[0]["email"].ToString() + "'><strong>" + DS.Tables[0].Rows[0]["email"].ToString() + " </strong></a> </li>";
        }
        sText += "</ul>";
        return sText;
    }
    public SqlDataAdapter AddParentsAndStoreParameters(SqlDataAdapter Cmd, int Id_Parents, int Id_Stores)
    {
        Cmd.SelectCommand.CommandType = CommandType.StoredProcedure;
        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Parents", SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id_Parents"].Value = Id_Parents;
        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id_Stores"].Value = Id_Stores;
        return Cmd;
    }
    /// <summary>
    /// Lists each row of the table named "Table", the name Fill gives the first table by default,
    /// as a link to L=DMSP with the TongRecord count in parentheses.
    /// </summary>
    public string BuildCategoryList(DataSet DS, int Id_Stores)
    {
        string Id_Cates;
        string CatalogTitle;
        string sText = "<ul>";
        int i;
        for (i = 0; i <= DS.Tables["Table"].Rows.Count - 1; i++)
        {
            Id_Cates = DS.Tables["Table"].Rows[i]["ID"].ToString();
            CatalogTitle = DS.Tables["Table"].Rows[i]["CateTitle"].ToString();
            sText += "<li><a href='?L=DMSP&DMSP=" + Id_Cates + "'>" + CatalogTitle + " (" + DS.Tables["Table"].Rows[i]["TongRecord"].ToString() + ")</a></li>";
        }
        sText += "</ul>";
        return sText;
    }
    /// <summary>
    /// Renders rows nStart to nEnd inclusive as promotion items; the price comes from SalePromotion
    /// under the same parse-and-0.1 rule as DisplayRecord1, and its line is left out when that
    /// gives "N/A".
    /// </summary>
    public string DisplayPromotionRecords(Int32 nStart, Int32 nEnd, DataTable DT, String Script_Name, int Id_Stores)
    {
        string sText = "";
        String sPrice = "";
        String sThumb = "";
        Int32 i;
        for (i = nStart; i <= nEnd; i++)
        {
            sPrice = SetPrice(DT.Rows[i]["SalePromotion"], DT.Rows[i]["UnitPrice"].ToString());
            if (sPrice.Length > 0)
            {
                if (double.Parse(sPrice.Replace(".", "")) > 0.1)
                {
                    sPrice += " " + DT.Rows[i]["UnitPrice"];
                }
                else
                {
                    sPrice = "N/A";
                }
            }
            else
            {
                sPrice = "N/A";
            }
            sThumb = cF.SalePromotionImagePath(DT, i);
            sText += "<div class='box-float-left'>";
            sText += "<a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString() + "'><img src='" + sThumb + "' width=98 height=98 border=0 align=left class='border-item' /></a>";
            sText += "<a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString() + "'><b>" + DT.Rows[i]["Name"].ToString() + "</b><br/></a>";
            sText += "<span>" + DT.Rows[i]["ShortDetail"].ToString() + "<br/></span>";
            if (!sPrice.Equals("N/A"))
            {
                sText += "<b>Giá khuyến mãi: <a class='item-price'>" + sPrice + "</a></b>";
            }
            sText +="</div>";
            sText += "<div class='padding'></div>";
        }
        return sText;
    }
    /// <summary>
    /// Same as DisplayText except that the address is always listed, even when empty or "N/A";
    /// "vietName" in the test reaches the VietName column because name lookup ignores case.
    /// </summary>
    public string BuildContactInfo(DataSet DS)
    {
        string sText = "<ul>";
        if (DS.Tables[0].Rows[0]["VietName"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["vietName"].ToString().Equals("N/A"))
        {
            sText += "<li> <font style='font-size:13.5px'><strong>" + DS.Tables[0].Rows[0]["VietName"].ToString() + " </strong></font></li>";
        }
        sText += "<li>Địa chỉ : <strong>" + DS.Tables[0].Rows[0]["Address"].ToString() + "</strong> </li>";
        if (DS.Tables[0].Rows[0]["Tel"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["Tel"].ToString().Equals("N/A"))
        {
            sText += "<li>Điện thoại : <strong>" + DS.Tables[0].Rows[0]["Tel"].ToString() + " </strong> </li>";
        }
        if (DS.Tables[0].Rows[0]["fax"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["fax"].ToString().Equals("N/A"))
        {
            sText += "<li>Fax : <strong>" + DS.Tables[0].Rows[0]["fax"].ToString() + " </strong> </li>";
        }
        if (DS.Tables[0].Rows[0]["email"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["email"].ToString().Equals("N/A"))
        {
            sText += "<li>Email : <a href='mailto:" + DS.Tables[0].Rows[0]["email"].ToString() + "'><strong>" + DS.Tables[0].Rows[0]["email"].ToString() + " </strong></a> </li>";
        }
        if (DS.Tables[0].Rows[0]["Url"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["Url"].ToString().Equals("N/A"))
        {
            String sText1 = DS.Tables[0].Rows[0]["Url"].ToString().Replace(" ", "");
            char[] delimitChars = { ',' };
            String[] Words = sText1.Split(delimitChars);
            sText1 = "";
            for (int k = 0; k < Words.Length; k++)
            {
                sText1 += "<a href='" + Words[k] + "'>" + Words[k] + "</a> ,";
            }
            sText1 = sText1.TrimEnd(delimitChars);
            sText += "<li>Website : <strong>" + sText1 + "</strong></li>";
        }
        sText += "</ul>";
        return sText;
    }
    /// <summary>
    /// Renders each row as a block of SerName, SerContent and SerContact followed by a divider.
    /// </summary>
    public string BuildServiceContent(DataSet DS)
    {
        Int32 i;
        string sText = "";
        for (i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
        {
            sText += "<div class='ed-cont-main'><b>" + DS.Tables[0].Rows[i]["SerName"] + "</b>";
            sText += "<p>" + DS.Tables[0].Rows[i]["SerContent"] + "</p>";
            sText += "<p><b>Liên hệ : </b>" + DS.Tables[0].Rows[i]["SerContact"] + "</p>";
            sText += "</div>";
            sText += "<div class='ed-cont-border'></div>";
        }
        return sText;
    }
    /// <summary>
    /// Renders each row of table 0 as an entry with Name, AgentAddress, tel and Cellphone.
    /// </summary>
    public string EndIF_(DataSet DS)
    {
        string sText = "";
        Int32 i;

        for (i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
        {
            sText += "<div class='box-float-left'><a ><span><b>" + DS.Tables[0].Rows[i]["Name"] + "</b></span><br/></a>";
            sText += "<ul><li>" + DS.Tables[0].Rows[i]["AgentAddress"] + "</li>";
            sText += "<li>Điện thoại : <b>" + DS.Tables[0].Rows[i]["tel"] + "</b></li>";
            sText += "<li>Điện thoại di động : <b>" + DS.Tables[0].Rows[i]["Cellphone"] + "</b></li></ul>";
            sText += "</div>";
            sText += "<div class='padding'></div>";
        }
        return sText;
    }
    /// <summary>
    /// Renders the ConRecuit text of each row as its own block.
    /// </summary>
    public string BuildRecruitList(DataSet DS)
    {
        string sText = "";
        Int32 i;
        for (i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
        {
            sText += "<div class='box-float-left'><a ><span><b>" + DS.Tables[0].Rows[i]["ConRecuit"] + "</b></span><br/></a>";
            sText += "</div>";
            sText += "<div class='padding'></div>";
        }
        return sText;
    }

    public SqlDataAdapter AddIdParameter(SqlDataAdapter Cmd, int Index)
    {
        Cmd.SelectCommand.CommandType = CommandType.StoredProcedure;
        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id", SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id"].Value = Index;
        return Cmd;
    }
    /// <summary>
    /// Lists every news row except the one whose Id equals index, with title link and PostTime. The
    /// Id column must hold an int, because the (int) unboxing throws InvalidCastException for other
    /// numeric types or DBNull.
    /// </summary>
    public string BuildRelatedNews(DataSet DS, int Id_Stores, int index)
    {
        string sText = "<div class=box-float-left>";
        sText += "<span><b>Các tin đáng chú ý khác</b></span>";
        sText += "<ul style='padding:0 0 0 10px'>";
        for (int i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
        {
            int id2 = (int)DS.Tables[0].Rows[i]["Id"];
            if (id2 != index)
            {
                sText += "<li><a href='?L=ChiTietTT&DMTT=@&DSTT=" + DS.Tables[0].Rows[i]["id"] + "'>" + DS.Tables[0].Rows[i]["Title"] + "</a> <a class='date-update'>(" + DS.Tables[0].Rows[i]["PostTime"] + ")</a></li>";
            }
        }
        sText += "</ul>";
        sText += "</div>";
        return sText;
    }

    /// <summary>
    /// Renders the first row as an article: a 178x190 image chosen by NewEventImagePathWithFilter,
    /// the title, PostTime and full Content.
    /// </summary>
    public string BuildNewsDetail(DataSet DS)
    {
        string sPathImages = cF.NewEventImagePathWithFilter(DS, 0, "/TinTucSuKien/");
        string sText = "<div class='news-image'><img src='" + sPathImages + "' width=178 height=190 align=left class='im-border' /></div>";
        sText += "<b>" + DS.Tables[0].Rows[0]["Title"] + "</b><br/>";
        sText += "<a class='date-update'>Cập nhật ngày : " + DS.Tables[0].Rows[0]["PostTime"] + "</a><br/>";
        sText += "<p>" + DS.Tables[0].Rows[0]["Content"] + "</p>";
        sText += "<div class='padding'></div>";
        return sText;
    }

    /// <summary>
    /// Builds a row of 45x45 thumbnails for product Index from TblImage joined to TblProduct and
    /// TblStores, filled through this instance's Conn. Exactly one image row returns "" and zero
    /// rows return an empty table. Each row whose ImageS is not "N/A" gets a cell img{j}, j
    /// counting only the cells written, starting at 1, whose mouse-over calls ChangeImage with the
    /// large image's URL, j, and that image's width and height.
    /// </summary>
    public string BuildImageThumbnails(Int32 Index, String sPath)
    {
        SqlDataAdapter Cmd;
        DataSet DS = new DataSet();
        String sText;
        String sPathImages;
        int i;
        int j = 1;
        sText = "<TABLE height=45 width=45 cellSpacing=0 cellPadding=2 border=0><TBODY><TR>";
        string sSQL;
        sSQL = "SELECT     TblImage.Id, TblImage.Id_Product, TblImage.ImageS, TblImage.ImageL,TblStores.Id_Supplier, TblStores.Id as IdStore";
        sSQL += " FROM         TblImage INNER JOIN";
        sSQL += " TblProduct ON TblImage.Id_Product = TblProduct.Id INNER JOIN TblStores ON TblProduct.Id_Store = TblStores.Id";
        sSQL += " WHERE TblImage.Id_Product = " + Index;

        Cmd = new SqlDataAdapter(sSQL, Conn);
        DS = new DataSet();
        Cmd.Fill(DS);
        if (DS.Tables[0].Rows.Count == 1)
        {
            return "";
        }

        string images;
        string Path1;
        string Path2;
        int Width;
        int Height;

        for (i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
        {
            images = DS.Tables[0].Rows[i]["ImageS"].ToString().ToUpper();
            if (!(images).Equals("N/A"))
            {
                // URLs are relative, ../{IdStore}/{AppSettings product}/{file}; the disk path is
                // sPath without "solredex1" plus the same segments with backslashes. The IdStore
                // alias is read as "IDStore" and "idStore", which both match because name lookup
                // ignores case.
                images = "../" + DS.Tables[0].Rows[i]["IDStore"].ToString() + "/" + ConfigurationManager.AppSettings["product"] + "/" + DS.Tables[0].Rows[i]["ImageS"];
                Path1 = sPath.Replace("solredex1", "");
                Path2 = "";
                Path2 = Path1 + "/" + DS.Tables[0].Rows[i]["idStore"].ToString() + "/" + ConfigurationManager.AppSettings["product"] + "/" + DS.Tables[0].Rows[i]["ImageL"].ToString();
                Path2 = Path2.Replace("/", "\\");

                // The size comes from the ImageL file, not the thumbnail, and each call opens that
                // file separately; an unreadable file gives 0 for both.
                Width = WidthPic(Path2);
                Height = HeightPic(Path2);
                sPathImages = "../" + DS.Tables[0].Rows[i]["idStore"].ToString() + "/" + ConfigurationManager.AppSettings["product"] + "/" + DS.Tables[0].Rows[i]["ImageL"].ToString();
                sText += "<TD id=img" + j + " onMouseOver=\"ChangeImage('" + sPathImages + "'," + j + "," + Width + "," + Height + ")\" Style = 'BORDER-LEFT-COLOR: #999999; BORDER-BOTTOM-COLOR: #999999; BORDER-TOP-COLOR: #999999; BORDER-COLLAPSE: collapse; BORDER-RIGHT-COLOR: #999999' width=30 height=30>";
                sText += "<IMG style='border: solid 1px gray' src='" + images + "' height=45 width=45 /></td>";
                j++;
            }
        }
        sText += "</TR></TBODY></TABLE>";
        return sText;
    }

    /// <summary>
    /// Returns the relative URL of the first image row for product Index whose imageL is not "N/A"
    /// in any case, or "N/A" when there is none.
    /// </summary>
    public string GetFirstImageUrl(Int32 Index)
    {
        SqlDataAdapter Cmd;
        DataSet DS = new DataSet();
        String sSql = "SELECT     TblImage.Id, TblImage.Id_Product, TblImage.ImageS, TblImage.ImageL,TblStores.Id_Supplier , TblProduct.Id_Store";
        sSql += " FROM         TblImage INNER JOIN";
        sSql += " TblProduct ON TblImage.Id_Product = TblProduct.Id INNER JOIN TblStores ON TblProduct.Id_Store = TblStores.Id";
        sSql += " WHERE TblImage.Id_Product = " + Index;
        Cmd = new SqlDataAdapter(sSql, Conn);
        Cmd.Fill(DS);
        int i;
        for (i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
        {
            string images = DS.Tables[0].Rows[i]["imageL"].ToString().ToUpper();
            if (!(images).Equals("N/A"))
            {
                return "../" + DS.Tables[0].Rows[i]["id_Store"].ToString() + "/" + ConfigurationManager.AppSettings["product"] + "/" + DS.Tables[0].Rows[i]["imageL"];
            }
        }
        return "N/A";
    }
    /// <summary>
    /// Returns "width,height" of the first usable large image for product Index, e.g. "640,480";
    /// "0,0" when the file cannot be read; "N/A" when no row has an image.
    /// </summary>
    public string GetWidthHeight(Int32 Index, String sPath)
    {
        SqlDataAdapter Cmd;
        DataSet DS = new DataSet();
        String sSql = "SELECT     TblImage.Id, TblImage.Id_Product, TblImage.ImageS, TblImage.ImageL,TblStores.Id_Supplier , TblProduct.Id_Store";
        sSql += " FROM         TblImage INNER JOIN";
        sSql += " TblProduct ON TblImage.Id_Product = TblProduct.Id INNER JOIN TblStores ON TblProduct.Id_Store = TblStores.Id";
        sSql += " WHERE TblImage.Id_Product = " + Index;
        Cmd = new SqlDataAdapter(sSql, Conn);
        Cmd.Fill(DS);
        int i;
        for (i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
        {
            String images = DS.Tables[0].Rows[i]["imageL"].ToString().ToUpper();
            if (!(images).Equals("N/A"))
            {
                String Path1 = sPath.Replace("solredex1", "");
                String Path2 = "";
                Path2 = Path1 + "/" + DS.Tables[0].Rows[i]["Id_Store"].ToString() + "/" + ConfigurationManager.AppSettings["product"] + "/" + DS.Tables[0].Rows[i]["imageL"].ToString();
                Path2 = Path2.Replace("/", "\\");
                int Width = WidthPic(Path2);
                int Height = HeightPic(Path2);
                return Width + "," + Height;
            }
        }
        return "N/A";
    }
    /// <summary>
    /// WidthPic and HeightPic open the file as a Bitmap and return one dimension, or 0 when the
    /// file is missing or not an image.
    /// </summary>
    public int WidthPic(String sPath)
    {
        String aa = sPath;

        try
        {
            System.Drawing.Bitmap b = new System.Drawing.Bitmap(aa, false);
            return b.Width;
        }
        catch (Exception err)
        {
            return 0;
        }
    }
    public int HeightPic(String sPath)
    {
        String aa = sPath;
        try
        {
            System.Drawing.Bitmap b = new System.Drawing.Bitmap(aa, false);
            return b.Height;
        }
        catch (Exception err)
        {
            return 0;
        }
    }
    /// <summary>
    /// LIKE version of BuildConditionClause: an operator opens a term ending in N'%, and a value
    /// token is written with single quotes doubled and closed by %'. A zero-length token returns
    /// "", so the blank branch is reached only by whitespace tokens. With Name: i=1 "tile", i=2
    /// "-", i=3 "red" join to "Name Like N'%tile%'  And Name Not Like N'%red%' ".
    /// </summary>
    public String BuildSearchCondition(String[] Temp, string sTitle, int i)
    {
        string sText = "";
        if (Temp[i].Length > 0)
        {
            if (Temp[i].Trim() == "+")
            {
                sText = sText + " OR " + sTitle + " Like N'%";
            }
            else if (Temp[i].Trim() == "")
            {
                sText = sText + " OR " + sTitle + " Like N'%";
            }
            else if (Temp[i].Trim() == "-")
            {
                sText = sText + " And " + sTitle + " Not Like N'%";
            }
            else if (Temp[i].Trim() == "&")
            {
                sText = sText + " And " + sTitle + " Like N'%";
            }
            else
            {
                if (i <= 1)
                {
                    sText = sTitle + " Like N'%" + Temp[i].Replace("'", "''") + "%' ";
                }
                else
                {
                    sText += Temp[i].Replace("'", "''") + "%' ";
                }
            }
        }
        return sText;
    }
    /// <summary>
    /// LIKE version of BuildConditionRemainder that also skips the one separator character after
    /// Temp[i-1]; i comes before sTitle here. Example: "tile red blue" with Temp[i-1] "red" gives j
    /// = 5, the rest starts at index 9, and the result is " OR Name Like N'%blue%' ". Text ending
    /// in a double quote, or with nothing after the separator, gives "".
    /// </summary>
    public String BuildSearchRemainder(String strText, String[] Temp, int i, string sTitle)
    {
        String sText = "";
        int j;
        if (strText.LastIndexOf("\"") + 1 != strText.Length)
        {
            j = strText.LastIndexOf(Temp[i - 1]);
            if ((strText.Length - (j + Temp[i - 1].Length + 1)) > 0)
            {
                sText = " OR " + sTitle + " Like N'%";
                sText = sText + strText.Substring(j + Temp[i - 1].Length + 1).Replace("'", "''") + "%' ";
            }
        }
        return sText;
    }
    public SqlDataAdapter AddStoreIdParameter(SqlDataAdapter Cmd, int ID_Store)
    {
        Cmd.SelectCommand.CommandType = CommandType.StoredProcedure;
        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id_Stores"].Value = ID_Store;
        return Cmd;
    }
    public SqlDataAdapter AddParentsAndStoreIdParameters(SqlDataAdapter Cmd, int Id_Parents, int Id_Stores)
    {
        Cmd.SelectCommand.CommandType = CommandType.StoredProcedure;
        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Parents", SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id_Parents"].Value = Id_Parents;
        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id_Stores"].Value = Id_Stores;
        return Cmd;
    }

    /// <summary>
    /// Returns the control's value as an int, or 0 for text that is not a whole number, so 0 and
    /// invalid input look the same to the caller.
    /// </summary>
    public static int CheckNum(HtmlInputText obj)
    {
        int i;
        try
        {
            i = int.Parse(obj.Value);
            return i;
        }
        catch (Exception err)
        {
            return 0;
        }
    }
    /// <summary>
    /// Both CheckText overloads return Value unchanged, with empty input giving "".
    /// </summary>
    public static string CheckText(HtmlInputText obj)
    {
        if (obj.Value.Length == 0)
        {
            return "";
        }

        return (obj.Value);
    }
    public static string CheckText(HtmlTextArea obj)
    {
        if (obj.Value.Length == 0)
        {
            return "";
        }

        return (obj.Value);
    }
}
