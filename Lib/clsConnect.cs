/*
 * Turns query results into HTML fragments for store pages: news lists, product and promotion
 * listings, pagers, contact blocks, service, agent and recruit lists, and image thumbnail strips.
 * It also attaches typed parameters to SqlDataAdapter and SqlCommand objects for stored-procedure
 * calls, and assembles LIKE clauses for searches. Each instance holds one SqlConnection, which
 * LoadNews1 and the image queries pass to their adapters; Fill opens and closes it around each
 * query. The listing builders send every price through SetPrice and then show it only when it
 * parses above 0.1. Displayed names and titles go through HtmlText, and website links go through
 * LinkTarget.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Data.SqlClient;
using System.Configuration;
using System.Data;


/// <summary>
/// Summary description for clsConnect
/// </summary>
public class clsConnect
{
    /// <summary>
    /// Built once for each instance: the "ConnectionString" entry from configuration is passed
    /// through Security.Decrypt_TripleDES, and the result becomes the connection string. A missing
    /// entry throws during construction.
    /// </summary>
    public SqlConnection Conn = new SqlConnection(Security.Decrypt_TripleDES(ConfigurationManager.ConnectionStrings["ConnectionString"].ConnectionString));
    /// <summary>
    /// Supplies the image paths for the listing builders; each call takes the table and the row
    /// index being rendered.
    /// </summary>
    private clsFind cF = new clsFind();
    //************************* CLASS : SQLDATAADAPTER ***********************************
    public clsConnect()
    {
    }
    /// <summary>
    /// Runs the dvt_LoadNews stored procedure for one store and returns a titled &lt;ul&gt; of news
    /// links. It returns "" when no rows come back and "Error" when anything throws, so callers can
    /// tell an empty result from a failure.
    /// </summary>
    public string LoadNews1(int Id_Stores)
    {
        try
        {
            SqlDataAdapter Cmd = new SqlDataAdapter("dvt_LoadNews", Conn);
            // AddStoreParameter switches the adapter to StoredProcedure mode, so the first
            // argument is read as a procedure name and not as SQL text.
            Cmd = AddStoreParameter(Cmd, Id_Stores);
            DataSet DS = new DataSet();
            // Fill opens the closed connection itself and closes it again afterwards, so no
            // explicit Open is needed here.
            Cmd.Fill(DS, "Table");

            if (DS.Tables["Table"].Rows.Count > 0)
            {
                string Text = "<div class='title'><span class='news'>TIN TỨC</span></div>";
                Text += "<div class='newscont'>";
                int i, MaxRows = DS.Tables["Table"].Rows.Count - 1;
                Text += "<ul>";
                for (i = 0; i <= (MaxRows); i++)
                {
                    // Each title is HTML-encoded. The row id is placed in the DSTT query value
                    // without encoding.
                    Text += "<li><a href=?L=ChiTietTT&DMTT=@&DSTT=" + DS.Tables["Table"].Rows[i]["id"] + " class='organre'>" + HtmlText(DS.Tables["Table"].Rows[i]["Title"]) + "</a></li>";
                }
                Text += "</ul>";
                Text += "</div>";
                return Text;
            }
            else
                return "";
        }
        catch
        {
            // Closes the shared connection in case the failure left it open.
            Conn.Close();
            return "Error";
        }
    }
    /// <summary>
    /// Turns any cell value into text and HTML-encodes it. Convert.ToString gives "" for null and
    /// for DBNull, so empty cells render as nothing.
    /// </summary>
    private static string HtmlText(object value)
    {
        return HttpUtility.HtmlEncode(Convert.ToString(value));
    }
    internal static string LinkTarget(string url)
    {
        Uri uri;
        if (Uri.TryCreate(url, UriKind.Absolute, out uri) && uri.Scheme != Uri.UriSchemeHttp && uri.Scheme != Uri.UriSchemeHttps)
            return "#";
        return HttpUtility.HtmlEncode(url);
    }
    /// <summary>
    /// Returns the part after the last '/': "a/b/page.aspx" gives "page.aspx", "page.aspx" stays
    /// unchanged, and "a/b/" gives "".
    /// </summary>
    public string GetPageName(string StrText)
    {
        string tmpStr = StrText;
        int intPos = tmpStr.LastIndexOf("/");
        if (intPos >= 0)
        {
            return tmpStr.Substring(intPos + 1);
        }
        else
        {
            return tmpStr;
        }
    }
    /// <summary>
    /// nPageEnd is the number of page links written, starting at 1. The current page appears as
    /// bold "[n]" and is not a link. The previous-page arrow uses the L value, while the
    /// page-number and next-page links use L=Search.
    /// </summary>
    public string BuildPager(string L, int nPage, string Id_Stores, string StyleFind, string Script_Name, int NumPage, short MODE_RESULTS, int nPageCount, int nPageEnd)
    {
        string Text = "";
        // The previous arrow appears only after page 1, so page 1 gets no leading arrow, unlike
        // BuildPagerWithProduct and BuildPagerSimple.
        if (nPage > 1)
            Text += "<A HREF=?L=" + L + "&ST=" + StyleFind + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage - 1).ToString() + "><img src='store/images/first.gif' border=0 style='vertical-align:bottom' /></A> ";

        for (int i = 1; i <= nPageEnd; i++)
        {
            if (i == nPage)
                Text += "<b>[" + i.ToString() + "]</b> ";
            else
                Text += "<A HREF=?L=Search&ST=" + StyleFind + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + i.ToString() + ">" + i.ToString() + "</A> ";
        }
        // The next arrow appears only while pages remain; e.g. with nPage=3 and nPageCount=5 it
        // links to Page=4.
        if (nPage < nPageCount)
            Text += "<A HREF=?L=Search&ST=" + StyleFind + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage + 1).ToString() + "><img src='store/images/last.gif' border=0 style='vertical-align:bottom' /></A> ";
        
        return Text;
    }
    /// <summary>
    /// Produces a dotted-thousands price string. VND uses the custom "###,###,###" pattern, and a
    /// zero value gives "" because that pattern has no required digits. Other units use the culture
    /// currency format with the currency symbol removed afterwards.
    /// </summary>
    public string SetPrice(object sPrice, string sUnitPrice)
    {
        string strPrice = "";
        if (sUnitPrice == "VND")
            strPrice = string.Format("{0:###,###,###}", sPrice);
        else
        {
            // Under en-US, 12.5 becomes "$12.50", then "$12,50" after this swap; removing "$" and
            // turning "," into "." gives "12.50". The result depends on the server culture.
            strPrice = string.Format("{0:C}", sPrice);
            strPrice = strPrice.Replace(".", ",");
        }
        //Xử lý
        strPrice = strPrice.Replace("$", "");
        strPrice = strPrice.Replace("£", "");
        // For VND under a culture grouping with ',', 1500000 is first "1,500,000" and becomes
        // "1.500.000" here.
        strPrice = strPrice.Replace(",", ".");

        return strPrice;
    }
    /// <summary>
    /// Renders rows nStart through nEnd inclusive as product cards that link to ChiTietSP, so nEnd
    /// must be below DT.Rows.Count. When FlagDetail is 1, every occurrence of the search text in
    /// ShortDetail is wrapped in blue.
    /// </summary>
    public string DisplayRecord(int nStart, int nEnd, DataTable DT, string Script_Name, int Id_Stores, int FlagDetail, string strSearch)
    {
        string strPrice;
        //Chuoi Html  duoc tra ve
        string Text = "";
        string Detail = "";
        for (int i = nStart; i <= nEnd; i++)
        {
            string PathPic = cF.ProductImagePathFromTable(DT, i);
            strPrice = SetPrice(DT.Rows[i]["NewPrice"], DT.Rows[i]["UnitPrice"].ToString());
            // An empty SetPrice result means a zero price or none.
            if (strPrice.Length > 0 )
            {
                // Dots are removed before parsing, so "1.500.000" is read as 1500000, and the
                // comparison only tests for a positive amount. A string the current culture cannot
                // parse throws here.
                if (double.Parse(strPrice.Replace(".", "")) > 0.1)
                    strPrice = strPrice + " " + DT.Rows[i]["UnitPrice"];
                else
                    strPrice = "N/A";
            }
            else
                strPrice = "N/A";//Giá : Không có thông tin giá
                 Text += "<div class='item-padding'></div>";
                Text += "<div class='item-e-store-list'>";
                Text += "<table width='100%'>";
                Text += "<tr>";
                 Text += "<td width=10 valign='middle'><input type='checkbox' name='checkbox' id='checkbox' /></td>";
                Text += "<td width=100 height=100 class='imaborder'><a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString() + "'><img border=0 src='" + PathPic + "' width=100 height=100 /></a></td>";
                                Text += "<td width=10> </td>";
                                Text += "<td valign='top'>";
                                Text += "<span class='item-name'><a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString() + "'>" + HtmlText(DT.Rows[i]["Name"]) + " </a></span><br />";
                                // The ShowTime setting must exist, or Equals on null throws. With
                                // "0" the row's DateCreate is shown; with any other value today's
                                // date is shown as d/m/yyyy.
                                if (ConfigurationManager.AppSettings["ShowTime"].Equals("0"))
                                    Text += "<a class='update'>Cập nhật: " + DT.Rows[i]["DateCreate"] + "</a><br />";
                                else
                                    Text += "<a class='update'>Cập nhật: " + System.DateTime.Now.Day + "/" + System.DateTime.Now.Month + "/" + System.DateTime.Now.Year + "</a><br />";
                                if (!strPrice.Equals("N/A"))
                                    Text += "Giá tham khảo:  <span class='estore-name'><a>" + strPrice + "</a></span><br />";
                                
                                // Quotes are removed from strSearch on every row, whatever
                                // FlagDetail is, so strSearch must not be null.
                                strSearch = strSearch.Replace("\"","");
                                // String.Replace is case-sensitive and rejects an empty search
                                // value. With FlagDetail 1, strSearch must therefore still hold
                                // characters after the quotes are removed, or this line throws.
                                Detail = (FlagDetail == 1 ? DT.Rows[i]["ShortDetail"].ToString().Replace(strSearch, "<font color='blue'>" + strSearch + "</font>") : DT.Rows[i]["ShortDetail"].ToString()) + "<br />";//Thay thế TỪ THEO YÊU CẦU
                                Text += Detail;

                                Text += "<a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString() + "'><b>Xem chi tiết</b></a>";
                                Text += "</td>";
                                Text += "</tr></table>";
                                
                        Text += "</div>";
        }
        

        return Text;
    }
    /// <summary>
    /// Same card layout as DisplayRecord without search highlighting. The image also gets the
    /// product id as its id attribute, and today's date uses the culture's short date format.
    /// </summary>
    public string DisplayRecord1(int nStart, int nEnd, DataTable DT, string Script_Name, int Id_Stores)
    {
        //Chuoi Html  duoc tra ve
        string Text = "";
        string strPrice;
        for (int i = nStart; i <= nEnd; i++)
        {
            string PathPic = cF.ProductImagePathFromTable(DT, i);
            strPrice = SetPrice(DT.Rows[i]["NewPrice"], DT.Rows[i]["UnitPrice"].ToString());
            if (strPrice.Length > 0)
            {
                if (double.Parse(strPrice.Replace(".", "")) > 0.1)
                    strPrice = strPrice + " " + DT.Rows[i]["UnitPrice"];
                else
                    strPrice = "N/A";
            }
            else
                strPrice = "N/A";//Giá : Không có thông tin giá
            Text += "<div class='item-padding'></div>";
            Text += "<div class='item-e-store-list'>";
            Text += "<table width='100%'>";
            Text += "<tr>";
            Text += "<td width=10 valign='middle'><input type='checkbox' name='checkbox' id='checkbox' /></td>";
            Text += "<td width=100 height=100 class='imaborder'><a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"] + "&DSSP=" + DT.Rows[i]["id"] + "'><img id=" + DT.Rows[i]["id"] + " border=0 src='" + PathPic + "' width=100 height=100 /></a></td>";
            Text += "<td width=10> </td>";
            Text += "<td valign='top'>";
            Text += "<span class='item-name'><a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"] + "&DSSP=" + DT.Rows[i]["id"] + "'>" + HtmlText(DT.Rows[i]["Name"]) + " </a></span><br />";
            if (ConfigurationManager.AppSettings["ShowTime"].Equals("0"))
                Text += "<a class='update'>Cập nhật: " + DT.Rows[i]["DateCreate"] + "</a><br />";
            else
                Text += "<a class='update'>Cập nhật: " + System.DateTime.Now.ToShortDateString() + "</a><br />";
            if (!strPrice.Equals("N/A"))
                Text += "Giá tham khảo:  <span class='estore-name'><a>" + strPrice + "</a></span><br />";
            Text += DT.Rows[i]["ShortDetail"] + "<br />";
            Text += "<a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"] + "&DSSP=" + DT.Rows[i]["id"] + "'><b>Xem chi tiết</b></a>";
            Text += "</td>";
            Text += "</tr></table>";
            Text += "</div>";
        }
        return Text;
    }
    /// <summary>
    /// Pager for one product category: each link carries DMSP=Id_Global and the L value. At the
    /// first or last page the arrow is replaced by a grey "&lt;&lt;" or "&gt;&gt;" that is not a
    /// link.
    /// </summary>
    public string BuildPagerWithProduct(string L, int nPage, string Id_Stores, string Script_Name, int NumPage, short MODE_RESULTS, int nPageCount, int nPageEnd, int Id_Global)
    {
        string Text = "";
        if (nPage > 1)
            Text += "<A HREF=?L=" + L + "&DMSP=" + Id_Global + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage - 1).ToString() + "><img src='store/images/first.gif' border=0 style='vertical-align:bottom' /></A> ";
        else
            Text += "<font color=#CCCCCC><<</font> ";

        for (int i = 1; i <= nPageEnd; i++)
        {
            if (i == nPage)
                Text += "<b>[" + i.ToString() + "]</b> ";
            else
                Text += "<A HREF=?L=" + L + "&DMSP=" + Id_Global + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + i.ToString() + ">" + i.ToString() + "</A> ";
        }
        if (nPage < nPageCount)
            Text += "<A HREF=?L=" + L + "&DMSP=" + Id_Global + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage + 1).ToString() + "><img src='store/images/last.gif' border=0 style='vertical-align:bottom' /></A> ";
        else
            Text += "<font color=#CCCCCC>>></font>";
        return Text;
    }
    //***********************************************************
    public SqlDataAdapter AddStoreProductParameters(SqlDataAdapter Cmd, int Id_Stores, int Id_Global)
    {
        // The parameters are optional: a value of 0 or below leaves that parameter out of the
        // call. Note the name here is @Id_Store, not @Id_Stores.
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
    /// DDListNPage must be a DropDownList whose Text is the page size. With size 10 and 45 records,
    /// page 3 shows "21-30" and page 5 shows "41-45". Page 1 always shows 1 up to the page size.
    /// </summary>
    public string DisplayTotalRec(int nPage, object DDListNPage, int nRecCount)
    {
        if (nPage > 1)
        {
            // Page nPage begins at record (nPage-1)*size+1. The end is capped at nRecCount once
            // nPage*size reaches the total.
            if (nPage * int.Parse(((DropDownList)DDListNPage).Text) < nRecCount)
                return "Hiển thị  <b>" + ((nPage * int.Parse(((DropDownList)DDListNPage).Text)) - int.Parse(((DropDownList)DDListNPage).Text) + 1) + "-" + (nPage * int.Parse(((DropDownList)DDListNPage).Text)) + "</b>  trong tổng số <b>" + nRecCount + "</b> sản phẩm";
            else
                return "Hiển thị  <b>" + ((nPage * int.Parse(((DropDownList)DDListNPage).Text)) - int.Parse(((DropDownList)DDListNPage).Text) + 1) + "-" + nRecCount + "</b>  trong tổng số <b>" + nRecCount + "</b> sản phẩm";
        }
        else
            return "Hiện thị  <b>1-" + ((DropDownList)DDListNPage).Text + "</b>  trong trang số <b>" + nRecCount + "</b> sản phẩm";
    }
    /// <summary>
    /// obj must be an HtmlControl or the cast throws InvalidCastException.
    /// </summary>
    public void AddHtmlAttribute(Object obj, String S1, String S2)
    {
        ((HtmlControl)(obj)).Attributes.Add(S1, S2);
    }
    /// <summary>
    /// Same layout as BuildPagerWithProduct, but the links carry only L, Mode and Page.
    /// </summary>
    public string BuildPagerSimple(string L, int nPage, string Id_Stores, string Script_Name, short MODE_RESULTS, int nPageCount, int nPageEnd)
    {
        string Text = "";
        if (nPage > 1)
            Text += "<A HREF=?L=" + L + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage - 1).ToString() + "><img src='store/images/first.gif' border=0 style='vertical-align:bottom' /></A> ";
        else
            Text += "<font color=#CCCCCC><<</font> ";

        for (int i = 1; i <= nPageEnd; i++)
        {
            if (i == nPage)
                Text += "<b>[" + i.ToString() + "]</b> ";
            else
                Text += "<A HREF=?L=" + L + "&Mode=" + MODE_RESULTS + "&Page=" + i.ToString() + ">" + i.ToString() + "</A> ";
        }
        if (nPage < nPageCount)
            Text += "<A HREF=?L=" + L + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage + 1).ToString() + "><img src='store/images/last.gif' border=0 style='vertical-align:bottom' /></A> ";
        else
            Text += "<font color=#CCCCCC>>></font>";
        return Text;
    }
    /// <summary>
    /// Renders rows nStart through nEnd inclusive as news cards: an image from the
    /// NewEventImagePath call on cF, the encoded title linking to ChiTietTT, the post time, and the
    /// short content.
    /// </summary>
    public string DisplayRecord2(int nStart, int nEnd, DataTable DT, string Script_Name, int Id_Stores)
    {
        //Chuoi Html  duoc tra ve
        string Text = "";
        for (int i = nStart; i <= nEnd; i++)
        {
            string PathPic = cF.NewEventImagePath(DT, i);
            Text += "<div class='box-float-left'>" + "<a href='?L=ChiTietTT&DMTT=@&DSTT=" + DT.Rows[i]["id"] + "'><img src='" + PathPic + "' width=98 height=98 border=0 align='left' class='border-item' /></a>";
            Text += "<a href='?L=ChiTietTT&DMTT=@&DSTT=" + DT.Rows[i]["id"] + "'><b>" + HtmlText(DT.Rows[i]["Title"]) + " </b><br/></a>";
            Text += "<a class='date-update'>Cập nhật ngày : " + DT.Rows[i]["PostTime"] + "</a><br/>";
            Text += "<span>" + DT.Rows[i]["ShortContent"] + "<span class='link-organre'><a href='?L=ChiTietTT&DMTT=@&DSTT=" + DT.Rows[i]["id"] + "'>xem chi tiết</a></span><br/></span></div>";
            Text += "<div class='padding'></div>";
        }
        return Text;
    }
    public SqlDataAdapter AddStoreParameter(SqlDataAdapter Cmd, int Id_Stores)
    {
        Cmd.SelectCommand.CommandType = CommandType.StoredProcedure;

        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id_Stores"].Value = Id_Stores;

        return Cmd;
    }
    /// <summary>
    /// Adds "@"+sText as an Int parameter of size iNum and assigns it the Id_Stores value. Adding
    /// the same name twice to one command is not checked here.
    /// </summary>
    public SqlCommand SetValueI(SqlCommand Cmd, int Id_Stores, string sText, int iNum)
    {
        Cmd.Parameters.Add(new SqlParameter("@" + sText, SqlDbType.Int, iNum));
        Cmd.Parameters["@" + sText].Value = Id_Stores;
        return Cmd;
    }
    /// <summary>
    /// Same as SetValueI but NVarChar, with iNum as the declared length.
    /// </summary>
    public SqlCommand SetValueN(SqlCommand Cmd, string Id_Stores, string sText, int iNum)
    {
        Cmd.Parameters.Add(new SqlParameter("@" + sText, SqlDbType.NVarChar, iNum));
        Cmd.Parameters["@" + sText].Value = Id_Stores;
        return Cmd;
    }
    /// <summary>
    /// Only "\r\n" pairs become &lt;br&gt;; a lone "\n" or "\r" is stored as is. sMessage must not
    /// be null.
    /// </summary>
    public SqlCommand SetValueNT(SqlCommand Cmd, string sText, string sMessage)
    {
        Cmd.Parameters.Add(new SqlParameter("@" + sText, SqlDbType.NText));
        Cmd.Parameters["@" + sText].Value = sMessage.Replace("\r\n", "<br>");
        return Cmd;

    }
    /// <summary>
    /// Reads only the first row of the first table, so the DataSet must hold at least one row or
    /// the indexer throws. Each field is shown only when it is non-empty and not the "N/A"
    /// placeholder.
    /// </summary>
    public string DisplayText(DataSet DS)
    {
        //Chuỗi Html được trả về
        string Text = "<ul>";
        // VietName heads the list in larger bold text.
        if (DS.Tables[0].Rows[0]["VietName"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["VietName"].ToString().Equals("N/A"))
        {
            Text += "<li> <font style='font-size:13.5px'><strong>" + HtmlText(DS.Tables[0].Rows[0]["VietName"]) + " </strong></font></li>";
        }
        if (DS.Tables[0].Rows[0]["Address"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["Address"].ToString().Equals("N/A"))
        {
            Text += "<li>Địa chỉ : <strong>" + HtmlText(DS.Tables[0].Rows[0]["Address"]) + "</strong> </li>";
        }
        if (DS.Tables[0].Rows[0]["Tel"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["Tel"].ToString().Equals("N/A"))
        {
            Text += "<li>Điện thoại : <strong>" + HtmlText(DS.Tables[0].Rows[0]["Tel"]) + " </strong> </li>";
        }
        if (DS.Tables[0].Rows[0]["fax"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["fax"].ToString().Equals("N/A"))
        {
            Text += "<li>Fax : <strong>" + HtmlText(DS.Tables[0].Rows[0]["fax"]) + " </strong> </li>";
        }
        if (DS.Tables[0].Rows[0]["email"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["email"].ToString().Equals("N/A"))
        {
            // The same encoded address is used for both the mailto target and the visible text.
            Text += "<li>Email : <a href='mailto:" + HtmlText(DS.Tables[0].Rows[0]["email"]) + "'><strong>" + HtmlText(DS.Tables[0].Rows[0]["email"]) + " </strong></a> </li>";
        }
        if (DS.Tables[0].Rows[0]["Url"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["Url"].ToString().Equals("N/A"))
        {
            //Lay thong tin
            string strUrl = DS.Tables[0].Rows[0]["Url"].ToString().Replace(" ", "");
            //Cat chuoi
            char[] CharDel = { ',' };
            // Spaces are stripped before splitting, so "a.com, b.com" becomes two links. A
            // trailing comma in the data yields an extra empty link.
            string[] strInfoStore = strUrl.Split(CharDel);
            strUrl = "";
            for (int i = 0; i < strInfoStore.Length; i++)
            {
                // Each piece becomes a link whose href passes through LinkTarget, followed by "
                // ,"; TrimEnd then drops the final comma but leaves the space before it.
                strUrl += "<a href='" + LinkTarget(strInfoStore[i]) + "'>" + HtmlText(strInfoStore[i]) + "</a> ,";
            }
            //Bỏ dấu ','
            strUrl = strUrl.TrimEnd(CharDel);

            //Xuất ra web
            Text += "<li>Website : <strong>" + strUrl + "</strong> </li>";
        }
        Text += "</ul>";
        return Text;
    }
    #region " Display Email , Tel tren Left "
    /// <summary>
    /// A reduced form of DisplayText that shows only the phone and email, under the same non-empty
    /// and not-"N/A" rule.
    /// </summary>
    public string DisplaySDTEmail(DataSet DS)
    {
        //Chuỗi Html được trả về
        string Text = "<ul>";
        if (DS.Tables[0].Rows[0]["Tel"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["Tel"].ToString().Equals("N/A"))
        {
            Text += "<li>Điện thoại : <strong>" + HtmlText(DS.Tables[0].Rows[0]["Tel"]) + " </strong> </li>";
        }
        if (DS.Tables[0].Rows[0]["email"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["email"].ToString().Equals("N/A"))
        {
            Text += "<li>Email : <a href='mailto:" + HtmlText(DS.Tables[0].Rows[0]["email"]) + "'><strong>" + HtmlText(DS.Tables[0].Rows[0]["email"]) + " </strong></a> </li>";
        }
        Text += "</ul>";
        return Text;
    }
    #endregion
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
    /// Reads the table named "Table" and writes one link per category to DMSP=ID, with the encoded
    /// title and the TongRecord count in parentheses. An empty table gives "&lt;ul&gt;&lt;/ul&gt;".
    /// </summary>
    public string BuildCategoryList(DataSet DS, int Id_Stores)
    {
        string Text = "<ul>", ID, Category;
        for (int i = 0; i <= DS.Tables["Table"].Rows.Count - 1; i++)
        {
            ID = DS.Tables["Table"].Rows[i]["ID"].ToString();
            Category = DS.Tables["Table"].Rows[i]["CateTitle"].ToString();
            Text += "<li><a href='?L=DMSP&DMSP=" + ID + "'>" + HtmlText(Category) + " (" + DS.Tables["Table"].Rows[i]["TongRecord"].ToString() + ")</a></li>";
        }
        Text += "</ul>";
        return Text;
    }
    //*******************************************************
    public string DisplayPromotionRecords(int nStart, int nEnd, DataTable DT, string Script_Name, int Id_Stores)
    {
        //Chuỗi Html được trả về
        string Text = "";
        string strPrice = "";
        string PathPic = "";
        for (int i = nStart; i <= nEnd; i++)
        {
            //Xuat Gia
            strPrice = SetPrice(DT.Rows[i]["SalePromotion"], DT.Rows[i]["UnitPrice"].ToString());
            if (strPrice.Length > 0 )
            {
                if (double.Parse(strPrice.Replace(".", "")) > 0.1)
                    strPrice = strPrice + " " + DT.Rows[i]["UnitPrice"];
                else
                    strPrice = "N/A";
            }
            else
                strPrice = "N/A";//Giá khuyến mãi : Không có thông tin giá'
            //Hinh Anh
            PathPic = cF.SalePromotionImagePath(DT, i);
            Text += "<div class='box-float-left'>";
            Text += "<a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"] + "&DSSP=" + DT.Rows[i]["id"] + "'><img src='" + PathPic + "' width=98 height=98 border=0 align=left class='border-item' /></a>";
            Text += "<a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"] + "&DSSP=" + DT.Rows[i]["id"] + "'><b>" + HtmlText(DT.Rows[i]["Name"]) + "</b><br/></a>";
            Text += "<span>" + DT.Rows[i]["ShortDetail"] + "<br/></span>";
            //Gia
            if (!strPrice.Equals("N/A"))
                Text += "<b>Giá khuyến mãi: <a class='item-price'>" + strPrice + "</a></b>";
            Text += "</div>";
            Text += "<div class='padding'></div>";
        }
        return Text;
    }
    #region "Text IF"
    /// <summary>
    /// Like DisplayText, except that the address line is always written, even when Address is empty
    /// or "N/A".
    /// </summary>
    public string BuildContactInfo(DataSet DS)
    {
        //Chuỗi Html được trả về
        string Text = "<ul>";
        // The second lookup spells the column "vietName". DataRow column lookup falls back to a
        // case-insensitive match, so both read the same column.
        if (DS.Tables[0].Rows[0]["VietName"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["vietName"].ToString().Equals("N/A"))
        {
            Text += "<li> <font style='font-size:13.5px'><strong>" + HtmlText(DS.Tables[0].Rows[0]["VietName"]) + " </strong></font></li>";           
        }
        Text += "<li>Địa chỉ : <strong>" + HtmlText(DS.Tables[0].Rows[0]["Address"]) + "</strong> </li>";
        if (DS.Tables[0].Rows[0]["Tel"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["Tel"].ToString().Equals("N/A"))
        {
            Text += "<li>Điện thoại : <strong>" + HtmlText(DS.Tables[0].Rows[0]["Tel"]) + " </strong> </li>";
        }
        if (DS.Tables[0].Rows[0]["fax"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["fax"].ToString().Equals("N/A"))
        {
            Text += "<li>Fax : <strong>" + HtmlText(DS.Tables[0].Rows[0]["fax"]) + " </strong> </li>";
        }
        if (DS.Tables[0].Rows[0]["email"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["email"].ToString().Equals("N/A"))
        {
            Text += "<li>Email : <a href='mailto:" + HtmlText(DS.Tables[0].Rows[0]["email"]) + "'><strong>" + HtmlText(DS.Tables[0].Rows[0]["email"]) + " </strong></a> </li>";
        }
        if (DS.Tables[0].Rows[0]["Url"].ToString().Length > 0 && !DS.Tables[0].Rows[0]["Url"].ToString().Equals("N/A"))
        {

            //Lay thong tin
            string strUrl = DS.Tables[0].Rows[0]["Url"].ToString().Replace(" ", "");
            //Cat chuoi
            char[] CharDel = { ',' };
            string[] strInfoStore = strUrl.Split(CharDel);
            strUrl = "";
            for (int i = 0; i < strInfoStore.Length; i++)
            {
                strUrl += "<a href='" + LinkTarget(strInfoStore[i]) + "'>" + HtmlText(strInfoStore[i]) + "</a> ,";
            }
            //Bỏ dấu ','
            strUrl = strUrl.TrimEnd(CharDel);

            //Xuất ra web
            Text += "<li>Website : <strong>" + strUrl + "</strong></li>";
        }
        Text += "</ul>";
        return Text;
    }
    #endregion
    #region " BuildServiceContent"
    /// <summary>
    /// One block per service row: the encoded SerName in bold, then SerContent and SerContact as
    /// stored, each followed by a border div.
    /// </summary>
    public string BuildServiceContent(DataSet DS)
    {
        //Chuỗi Html được trả về
        string Text = "";
        for (int i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
        {
            Text += "<div class='ed-cont-main'><b>" + HtmlText(DS.Tables[0].Rows[i]["SerName"]) + "</b>";
            Text += "<p>" + DS.Tables[0].Rows[i]["SerContent"] + "</p>";
            Text += "<p><b>Liên hệ : </b>" + DS.Tables[0].Rows[i]["SerContact"] + "</p>";
            Text += "</div>";
            Text += "<div class='ed-cont-border'></div>";
        }
        return Text;
    }
    #endregion
    #region " End IF "
    /// <summary>
    /// One box per agent row with encoded name, address, phone and mobile number. Empty cells still
    /// produce their labelled list items.
    /// </summary>
    public string EndIF_(DataSet DS)
    {
        string Text = "";
        for (int i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
        {
            Text += "<div class='box-float-left'><a ><span><b>" + HtmlText(DS.Tables[0].Rows[i]["Name"]) + "</b></span><br/></a>";
            Text += "<ul><li>" + HtmlText(DS.Tables[0].Rows[i]["AgentAddress"]) + "</li>";
            Text += "<li>Điện thoại : <b>" + HtmlText(DS.Tables[0].Rows[i]["tel"]) + "</b></li>";
            Text += "<li>Điện thoại di động : <b>" + HtmlText(DS.Tables[0].Rows[i]["Cellphone"]) + "</b></li></ul>";
            Text += "</div>";
            Text += "<div class='padding'></div>";
        }
        return Text;
    }
    #endregion
    /// <summary>
    /// One bold box per row from the ConRecuit column. An empty table returns "".
    /// </summary>
    public string BuildRecruitList(DataSet DS)
    {
        string Text = "";
        for (int i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
        {
            Text += "<div class='box-float-left'><a ><span><b>" + DS.Tables[0].Rows[i]["ConRecuit"] + "</b></span><br/></a>";
            Text += "</div>";
            Text += "<div class='padding'></div>";
        }
        return Text;
    }

    //*******************************************************
    public SqlDataAdapter AddIdParameter(SqlDataAdapter Cmd, int Index)
    {
        Cmd.SelectCommand.CommandType = CommandType.StoredProcedure;

        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id", SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id"].Value = Index;

        return Cmd;
    }
    #region " Tin Tức"
    /// <summary>
    /// Lists news links, skipping the row whose Id equals index, so the article being viewed is
    /// left out. The (int) cast unboxes, so the Id column must hold int values and not null.
    /// </summary>
    public string BuildRelatedNews(DataSet DS, int Id_Stores, int index)
    {
        //Chuỗi Html được trả về
        string Text = "<div class=box-float-left>";
        Text += "<span><b>Các tin đáng chú ý khác</b></span>";
        Text += "<ul style='padding:0 0 0 10px'>";
        for (int i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
        {
            if ((int)DS.Tables[0].Rows[i]["Id"] != index)
            {
                Text += "<li><a href='?L=ChiTietTT&DMTT=@&DSTT=" + DS.Tables[0].Rows[i]["id"] + "'>" + HtmlText(DS.Tables[0].Rows[i]["Title"]) + "</a>";
                Text += " <a class='date-update'>(" + DS.Tables[0].Rows[i]["PostTime"] + ")</a></li>";
            }
        }
        Text += "</ul>";
        Text += "</div>";
        return Text;
    }
    /// <summary>
    /// Renders the first row as the article body: an image found by cF with the "/TinTucSuKien/"
    /// filter, the encoded title, the post time, and the Content inserted as is.
    /// </summary>
    public string BuildNewsDetail(DataSet DS)
    {
        string images = cF.NewEventImagePathWithFilter(DS, 0, "/TinTucSuKien/");
        string Text = "<div class='news-image'><img src='" + images + "' width=178 height=190 align=left class='im-border' /></div>";
        Text += "<b>" + HtmlText(DS.Tables[0].Rows[0]["Title"]) + "</b><br/>";
        Text += "<a class='date-update'>Cập nhật ngày : " + DS.Tables[0].Rows[0]["PostTime"] + "</a><br/>";
        Text += "<p>" + DS.Tables[0].Rows[0]["Content"] + "</p>";
        Text += "<div class='padding'></div>";
        return Text;
    }
    #endregion
    #region "Create View Image Product"

    /// <summary>
    /// Builds a one-row table of 45x45 thumbnails for product Index. Hovering a cell calls the
    /// page's ChangeImage script with the large image URL, the cell number and the large image's
    /// pixel size. A product with exactly one image row gets "", while zero rows give an empty
    /// table.
    /// </summary>
    public string BuildImageThumbnails(int Index, string sPath)
    {
        SqlDataAdapter Cmd;
        DataSet DS = new DataSet();
        string Text,imgW, SQL;
        int j;
        //Chuỗi HTML trả về
        int Location = 1;

        Text = "<TABLE height=45 width=45 cellSpacing=0 cellPadding=2 border=0><TBODY><TR>";

        SQL = "SELECT     TblImage.Id, TblImage.Id_Product, TblImage.ImageS, TblImage.ImageL,TblStores.Id_Supplier, TblStores.Id as IdStore";
        SQL += " FROM         TblImage INNER JOIN";
        SQL += " TblProduct ON TblImage.Id_Product = TblProduct.Id INNER JOIN TblStores ON TblProduct.Id_Store = TblStores.Id";
        // The product id goes in as a parameter; the joins add the store id used to build the
        // image folder paths.
        SQL += " WHERE TblImage.Id_Product = @Id_Product";

        Cmd = new SqlDataAdapter(SQL, Conn);
        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Product", SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id_Product"].Value = Index;
        DS = new DataSet();
        Cmd.Fill(DS);

        String imgSmail, strWh;
        int wimg, hizmg;
        int RecCount = DS.Tables[0].Rows.Count;
        // With a single image there is nothing to switch between, so the strip is skipped.
        if (RecCount == 1)
        {
            return "";
        }
         
        for (j = 0; j <= DS.Tables[0].Rows.Count - 1; j++)
        {
            imgSmail = DS.Tables[0].Rows[j]["ImageS"].ToString().ToUpper();
            // ToUpper makes the "N/A" placeholder check case-insensitive; such rows produce no
            // cell.
            if (!imgSmail.Equals("N/A"))
            {
                imgSmail = "../" + DS.Tables[0].Rows[j]["idStore"] + "/" + System.Configuration.ConfigurationManager.AppSettings["product"] + "/" + DS.Tables[0].Rows[j]["ImageS"];
                strWh = sPath.Replace("solredex1", "");
                String strWidthHeight = "";
                // The disk path of the large image: sPath with "solredex1" removed, followed by
                // store id, the "product" folder setting and ImageL. E.g. sPath "D:/web", store 7,
                // setting "Product" and "a.jpg" give "D:\web\7\Product\a.jpg" after the separator
                // swap below.
                strWidthHeight = strWh + "/" + DS.Tables[0].Rows[j]["idStore"] + "/" + System.Configuration.ConfigurationManager.AppSettings["product"] + "/" + DS.Tables[0].Rows[j]["imageL"];
                strWidthHeight = strWidthHeight.Replace("/", "\\");
                // Each of these calls loads the file separately; a file that cannot be loaded
                // gives 0 for width and height.
                wimg = WidthPic(strWidthHeight);
                hizmg = HeightPic(strWidthHeight);
                 
                imgW = "../" + DS.Tables[0].Rows[j]["idStore"] + "/" + System.Configuration.ConfigurationManager.AppSettings["product"] + "/" + DS.Tables[0].Rows[j]["imageL"];
                Text += "<TD id=img" + Location + " onMouseOver=\"ChangeImage('" + imgW + "'," + Location + "," + wimg + "," + hizmg + ")\" Style = 'BORDER-LEFT-COLOR: #999999; BORDER-BOTTOM-COLOR: #999999; BORDER-TOP-COLOR: #999999; BORDER-COLLAPSE: collapse; BORDER-RIGHT-COLOR: #999999' width=30 height=30>";
                Text += "<IMG style='border: solid 1px gray' src='" + imgSmail + "' height=45 width=45 /></td>";
                // Location counts only the cells written, so the ids run img1, img2, … without
                // gaps even when rows are skipped.
                Location++;
            }
        }
        Text += "</TR></TBODY></TABLE>";
        //Trả về giá trị
        return Text;
    }
    /// <summary>
    /// Returns "../{Id_Store}/{product setting}/{ImageL}" for the first image row whose ImageL is
    /// not "N/A", in whatever order the query returns rows, or "N/A" when there is none.
    /// </summary>
    public string GetFirstImageUrl(int Index)
    {
        SqlDataAdapter Cmd;
        DataSet DS = new DataSet();
        String SQL = "SELECT     TblImage.Id, TblImage.Id_Product, TblImage.ImageS, TblImage.ImageL,TblStores.Id_Supplier , TblProduct.Id_Store";
        SQL += " FROM         TblImage INNER JOIN";
        SQL += " TblProduct ON TblImage.Id_Product = TblProduct.Id INNER JOIN TblStores ON TblProduct.Id_Store = TblStores.Id";
        SQL += " WHERE TblImage.Id_Product = @Id_Product";
        Cmd = new SqlDataAdapter(SQL, Conn);
        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Product", SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id_Product"].Value = Index;
        Cmd.Fill(DS);
        int i;
        String img;
        StorePageBuilder cOption = new StorePageBuilder();
        for (i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
        {
            img = DS.Tables[0].Rows[i]["imageL"].ToString().ToUpper();
            if (!img.Equals("N/A"))
            {
                return "../" + DS.Tables[0].Rows[i]["id_Store"] + "/" + System.Configuration.ConfigurationManager.AppSettings["product"] + "/" + DS.Tables[0].Rows[i]["imageL"];
            }
        }
        return "N/A";
    }
    /// <summary>
    /// Finds the same first usable large image as GetFirstImageUrl and returns its size as
    /// "width,height", e.g. "640,480". It returns "0,0" when the file cannot be loaded, and "N/A"
    /// when no usable row exists.
    /// </summary>
    public string GetWidthHeight(int Index, string sPath)
    {
        SqlDataAdapter Cmd;
        DataSet DS = new DataSet();
        String SQL = "SELECT     TblImage.Id, TblImage.Id_Product, TblImage.ImageS, TblImage.ImageL,TblStores.Id_Supplier , TblProduct.Id_Store";
        SQL += " FROM         TblImage INNER JOIN";
        SQL += " TblProduct ON TblImage.Id_Product = TblProduct.Id INNER JOIN TblStores ON TblProduct.Id_Store = TblStores.Id";
        SQL += " WHERE TblImage.Id_Product = @Id_Product";
        Cmd = new SqlDataAdapter(SQL, Conn);
        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Product", SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id_Product"].Value = Index;
        Cmd.Fill(DS);
        int i;
        String img;
        StorePageBuilder cOption = new StorePageBuilder();
        for (i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
        {
            img = DS.Tables[0].Rows[i]["imageL"].ToString().ToUpper();
            if (!img.Equals("N/A"))
            {
                // Builds the disk path the same way as BuildImageThumbnails: the "solredex1" token
                // is removed and '/' becomes '\'.
                string strWidthHeight = sPath.Replace("solredex1", "");
                strWidthHeight = strWidthHeight + "/" + DS.Tables[0].Rows[i]["Id_Store"] + "/" + System.Configuration.ConfigurationManager.AppSettings["product"] + "/" + DS.Tables[0].Rows[i]["imageL"];
                strWidthHeight = strWidthHeight.Replace("/", "\\");
                int wimg = WidthPic(strWidthHeight);
                int hizmg = HeightPic(strWidthHeight);
                return wimg + "," + hizmg;
            }
        }
        return "N/A";
    }
    /// <summary>
    /// Loads the file as a Bitmap and returns its pixel width. Any failure, such as a missing file
    /// or an unsupported format, gives 0.
    /// </summary>
    public int WidthPic(string sPath)
    {
        string imgPath = sPath;
        try
        {

            System.Drawing.Bitmap imgFull = new System.Drawing.Bitmap(imgPath, false);
            return imgFull.Width;

        }
        catch (Exception)
        {
            return 0;
        }
    }
    /// <summary>
    /// Same as WidthPic, but returns the height.
    /// </summary>
    public int HeightPic(string sPath)
    {
        string imgPath = sPath;
        try
        {

            System.Drawing.Bitmap imgFull = new System.Drawing.Bitmap(imgPath, false);
            return imgFull.Height;

        }
        catch (Exception)
        {
            return 0;
        }
    }

    #endregion
    
    
    /// <summary>
    /// Builds the SQL fragment for token i of Temp against column sTitle. Operator tokens ("+",
    /// whitespace, "-", "&amp;") open a LIKE or NOT LIKE literal, and the next word token closes
    /// it. Words get their single quotes doubled so they stay inside the N'...' literal.
    /// </summary>
    public string BuildSearchCondition(String[] Temp, String sTitle, Int32 i)//17/11/2009
    {
        string strRes = "";
        // An empty token contributes nothing.
        if (Temp[i].Length > 0)
        {
            if (Temp[i].Trim() == "+")
                strRes = strRes + " OR " + sTitle + " Like N'%";
            else
                if (Temp[i].Trim() == "")
                strRes = strRes + " OR " + sTitle + " Like N'%";
            else
                    if (Temp[i].Trim() == "-")
                strRes = strRes + " And " + sTitle + " Not Like N'%";
            else
                        if (Temp[i].Trim() == "&")
                strRes = strRes + " And " + sTitle + " Like N'%";
            else
                            if (i > 1)
                strRes = strRes + Temp[i].Replace("'", "''") + "%' ";
            else
                strRes = sTitle + " Like N'%" + Temp[i].Replace("'", "''") + "%' ";
        }
        return strRes;
    }
    /// <summary>
    /// Covers text that follows the last parsed token Temp[i-1], so i must be at least 1. If
    /// strText ends with a double quote, or nothing follows that token, it returns "".
    /// </summary>
    public string BuildSearchRemainder(string strText, String[] Temp, Int32 i, string sTitle)//17/11/2009
    {
        string strRes = "";
        // For an empty strText the last-quote index is -1, so the test compares 0 with 0 and the
        // method returns "".
        if (strText.LastIndexOf("\"") + 1 != strText.Length)
        {
            int iPos = strText.LastIndexOf(Temp[i - 1]);
            if ((strText.Length - (iPos + Temp[i - 1].Length)) > 0)
            {
                strRes = " OR " + sTitle + " Like N'%";
                // E.g. strText "red shoe big" with Temp[i-1] "shoe" leaves " big", which gives "
                // OR Name Like N'% big%' " with the leading space kept.
                strRes = strRes + strText.Substring(iPos + Temp[i - 1].Length).Replace("'", "''") + "%' ";
            }
        }
        return strRes;
    }

    public SqlDataAdapter AddStoreIdParameter(SqlDataAdapter Cmd, int ID_Store)
    {
        Cmd.SelectCommand.CommandType = CommandType.StoredProcedure;
        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id_Stores"].Value = ID_Store;

        return Cmd;
    }
    //Method : Get Parameter 2
    public SqlDataAdapter AddParentsAndStoreIdParameters(SqlDataAdapter Cmd, int Id_Parents, int Id_Stores)
    {
        // Adds @Id_Parents and @Id_Stores, the same as AddParentsAndStoreParameters.
        Cmd.SelectCommand.CommandType = CommandType.StoredProcedure;

        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Parents", SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id_Parents"].Value = Id_Parents;

        Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int, 4));
        Cmd.SelectCommand.Parameters["@Id_Stores"].Value = Id_Stores;

        return Cmd;
    }
    /// <summary>
    /// Product cards for editing: the image and name are not links. Instead the buttons pass a
    /// ChiTietSP URL to EditData and a DMSP URL to DeleteData on the page, each carrying Id_Global
    /// and the product id.
    /// </summary>
    public string DisplayRecord3(int nStart, int nEnd, DataTable DT, string Script_Name, int Id_Stores)
    {
        //Chuoi Html  duoc tra ve
        string Text = "";
        string strPrice;
        for (int i = nStart; i <= nEnd; i++)
        {
            string PathPic = cF.ProductImagePathFromTable(DT, i);
            strPrice = SetPrice(DT.Rows[i]["NewPrice"], DT.Rows[i]["UnitPrice"].ToString());
            if (strPrice.Length > 0 )
            {
                if (double.Parse(strPrice.Replace(".", "")) > 0.1)
                    strPrice = strPrice + " " + DT.Rows[i]["UnitPrice"];
                else
                    strPrice = "N/A";
            }
            else
                strPrice = "N/A";//Giá : Không có thông tin giá
            Text += "<div class='item-padding'></div>";
            Text += "<div class='item-e-store-list'>";
            Text += "<table width='100%'>";
            Text += "<tr>";
            Text += "<td width=10 valign='middle'><input type='checkbox' name='checkbox' id='checkbox' /></td>";
            Text += "<td width=100 height=100 class='imaborder'><a ><img id=" + DT.Rows[i]["id"] + " border=0 src='" + PathPic + "' width=100 height=100 /></a></td>";
            Text += "<td width=10> </td>";
            Text += "<td valign='top'>";
            Text += "<span class='item-name'><a >" + HtmlText(DT.Rows[i]["Name"]) + " </a></span><br />";
            if (ConfigurationManager.AppSettings["ShowTime"].Equals("0"))
                Text += "<a class='update'>Cập nhật: " + DT.Rows[i]["DateCreate"] + "</a><br />";
            else
                Text += "<a class='update'>Cập nhật: " + System.DateTime.Now.ToShortDateString() + "</a><br />";
            if (!strPrice.Equals("N/A"))
                Text += "Giá tham khảo:  <span class='estore-name'><a>" + strPrice + "</a></span><br />";
            Text += DT.Rows[i]["ShortDetail"] + "<br /><br />";
            Text += "<input type='button' value='Chỉnh sửa' onclick=\"EditData('?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"] + "&DSSP=" + DT.Rows[i]["id"] + "')\"/>";
            Text += "&nbsp;&nbsp;&nbsp;&nbsp;<input type='button' value=' Xóa ' onclick=\"DeleteData('?L=DMSP&DMSP=" + DT.Rows[i]["Id_Global"] + "&DSSP=" + DT.Rows[i]["id"] + "')\"/>";
            Text += "</td>";
            Text += "</tr></table>";
            Text += "</div>";
        }


        return Text;
    }
    /// <summary>
    /// Combines the edit and delete buttons of DisplayRecord3 with the search highlighting of
    /// DisplayRecord, showing today's date as d/m/yyyy. The same conditions on strSearch apply.
    /// </summary>
    public string DisplayRecord4(int nStart, int nEnd, DataTable DT, string Script_Name, int Id_Stores, int FlagDetail, string strSearch)
    {
        //Chuoi Html  duoc tra ve
        string Text = "";
        string strPrice;
        string Detail = "";
        for (int i = nStart; i <= nEnd; i++)
        {
            string PathPic = cF.ProductImagePathFromTable(DT, i);
            strPrice = SetPrice(DT.Rows[i]["NewPrice"], DT.Rows[i]["UnitPrice"].ToString());
            if (strPrice.Length > 0)
            {
                if (double.Parse(strPrice.Replace(".", "")) > 0.1)
                    strPrice = strPrice + " " + DT.Rows[i]["UnitPrice"];
                else
                    strPrice = "N/A";
            }
            else
                strPrice = "N/A";//Giá : Không có thông tin giá
            Text += "<div class='item-padding'></div>";
            Text += "<div class='item-e-store-list'>";
            Text += "<table width='100%'>";
            Text += "<tr>";
            Text += "<td width=10 valign='middle'><input type='checkbox' name='checkbox' id='checkbox' /></td>";
            Text += "<td width=100 height=100 class='imaborder'><a ><img border=0 src='" + PathPic + "' width=100 height=100 /></a></td>";
            Text += "<td width=10> </td>";
            Text += "<td valign='top'>";
            Text += "<span class='item-name'><a >" + HtmlText(DT.Rows[i]["Name"]) + " </a></span><br />";
            if (ConfigurationManager.AppSettings["ShowTime"].Equals("0"))
                Text += "<a class='update'>Cập nhật: " + DT.Rows[i]["DateCreate"] + "</a><br />";
            else
                Text += "<a class='update'>Cập nhật: " + System.DateTime.Now.Day + "/" + System.DateTime.Now.Month + "/" + System.DateTime.Now.Year + "</a><br />";
            if (!strPrice.Equals("N/A"))
                Text += "Giá tham khảo:  <span class='estore-name'><a>" + strPrice + "</a></span><br />";

            strSearch = strSearch.Replace("\"", "");
            Detail = (FlagDetail == 1 ? DT.Rows[i]["ShortDetail"].ToString().Replace(strSearch, "<font color='blue'>" + strSearch + "</font>") : DT.Rows[i]["ShortDetail"].ToString()) + "<br /><br />";//Thay thế TỪ THEO YÊU CẦU
            Text += Detail;

            Text += "<input type='button' value='Chỉnh sửa' onclick=\"EditData('?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"] + "&DSSP=" + DT.Rows[i]["id"] + "')\"/>";
            Text += "&nbsp;&nbsp;&nbsp;&nbsp;<input type='button' value=' Xóa ' onclick=\"DeleteData('?L=DMSP&DMSP=" + DT.Rows[i]["Id_Global"] + "&DSSP=" + DT.Rows[i]["id"] + "')\"/>";
            Text += "</td>";
            Text += "</tr></table>";

            Text += "</div>";
        }


        return Text;
    }

    #region CheckText 29/9/2009

    /// <summary>
    /// Returns the input's text, "N/A" when it is empty, and "N/Aa" when reading it throws, for
    /// example on a null control. Callers can therefore tell an empty field from a failure.
    /// </summary>
    public static string CheckText(HtmlInputText obj)//29/9/2009
    {
        try
        {
            if (obj.Value.Length > 0)
                return obj.Value.ToString();
            else
                return "N/A";
        }
        catch (Exception)
        {
            return "N/Aa";
        }
    }

    #endregion CheckText 29/9/2009
    //******************** BEGIN CHECK TEXTAREA 29/9/2009********************
    public static string CheckText(HtmlTextArea obj)//29/9/2009
    {
        try
        {
            if (obj.Value.Length > 0)
                return obj.Value.ToString();
            else
                return "N/A";
        }
        catch (Exception)
        {
            return "N/Aa";
        }
    }
    /// <summary>
    /// Parses the input as an int. Empty, non-numeric or overflowing text, or a null control, gives
    /// 0, the same result as a real 0.
    /// </summary>
    public static int CheckNum(HtmlInputText obj)//29/9/2009
    {
        try
        {
            return int.Parse(obj.Value);
        }
        catch (Exception)
        {
            return 0;
        }
    }
}
