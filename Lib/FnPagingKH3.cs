/*
 * Builds paged admin listings as HTML strings from the results of SQL queries. ListView runs a
 * query, reads the "Page" request value and returns the zero-based row range of the current page
 * together with the table. One of the DisplayRecordCol methods then renders those rows as a table
 * whose edit and delete links call a client-side SetData function, while Paging and LP3 render the
 * page navigation list. ListView and Paging compute the page count and reset an out-of-range page
 * the same way, so with the same page size and rows they agree on the current page. All input
 * comes from the arguments, the current request and the session; nothing is kept between calls.
 */
using System;
using System.Data;
using System.Web;
using System.Web.Security;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI;

public class FnPagingKH3
{
    public FnPagingKH3()
    {
    }
    /// <summary>
    /// Returns an ArrayList whose order is fixed: index 0 is the first row of the page (int), index
    /// 1 the last row, inclusive (int), and index 2 the DataTable itself. Returns null when the
    /// query yields no rows or when anything in the body throws. A RECORDS_PER_PAGE of zero throws
    /// DivideByZeroException, which is caught and also returns null.
    /// </summary>
    public static System.Collections.ArrayList ListView(int RECORDS_PER_PAGE, String sql)
    {
        try
        {
            DataSet DS = new Connector().getDataDS(sql, null, false);
            // Looks the table up by the name "Table", the default name a DataAdapter gives the
            // first filled table, while the lines below use Tables[0]. If no table has that name
            // the indexer returns null, and the resulting exception is caught, giving null.
            if (DS.Tables["Table"].Rows.Count > 0)
            {
                int intRecordCount, intPageCount, nPage;
                // Kiểm tra nếu tồn tại giá trị truyền tới trang hay không 
                if (FnKH3.CheckNumQ(HttpContext.Current.Request["Page"]) > 0)
                {
                    nPage = Convert.ToInt32(HttpContext.Current.Request["Page"]);
                }
                else
                {
                    nPage = 1;
                }
                int nStart, nEnd;
                DataTable dtb = DS.Tables[0];
                intRecordCount = dtb.Rows.Count;
                // Ceiling division: 23 rows at 10 per page gives 23 / 10 = 2, and the remainder 3
                // adds one more page, so there are 3 pages.
                intPageCount = intRecordCount / RECORDS_PER_PAGE;
                if (intRecordCount % RECORDS_PER_PAGE > 0)
                {
                    intPageCount++;
                }
                // An out-of-range page goes back to page 1 and is not clamped to the last page:
                // Page=5 with 3 pages shows page 1.
                if (nPage < 1 || nPage > intPageCount)
                {
                    nPage = 1;
                }
                // Indices are zero-based and nEnd is inclusive. For page 3 of 23 rows at 10 per
                // page, nStart is 20 and nEnd is 29, which is then cut to 22.
                nStart = RECORDS_PER_PAGE * (nPage - 1);
                nEnd = nStart + RECORDS_PER_PAGE - 1;
                if (nEnd > intRecordCount - 1)
                {
                    nEnd = intRecordCount - 1;
                }
                // Callers read the items by position, so the order start, end, table must stay as
                // it is.
                System.Collections.ArrayList al = new System.Collections.ArrayList();
                al.Add(nStart);
                al.Add(nEnd);
                al.Add(dtb);
                return al;
            }
            else
            {
                return null;
            }
        }
        catch (Exception)
        {
            return null;
        }
    }
    /// <summary>
    /// Renders rows nStart through nEnd, inclusive, showing the column whose name the caller passes
    /// in Name. DT needs that column and an "id" column, and the indices must be valid, as ListView
    /// returns them. The STT number j restarts at 1 on each page. L is spliced as is into the
    /// SetData query string "id=&lt;id&gt;&amp;&lt;L&gt;&amp;T=edit|del", so it should be a whole
    /// key=value fragment such as "L=...".
    /// </summary>
    public static String DisplayRecordCol5(int nStart, int nEnd, DataTable DT, String Name, String L)
    {
        String s = "";
        int i;
        int j = 0;
        s = "<TABLE style=' border:solid #CCCCCC 1px' width='754'  >";
        s += "<TBODY>";
        s += "<TR style='FONT-WEIGHT: bold; BACKGROUND: #00ccff; COLOR: #ffffff'>";
        s += "<TD width=50 align=center>STT</TD>";
        s += "<TD style='PADDING-RIGHT: 4px; PADDING-LEFT: 4px; WIDTH: 550px'><A>Tựa đề</A></TD>";
        s += "<TD  align=center style='WIDTH: 30px'><A>&nbsp;Sửa&nbsp;</A></TD>";
        s += "<TD  align=center style='WIDTH: 30px'><A >&nbsp;Xóa&nbsp;</A></TD></TR>";
        // When nEnd is less than nStart the loop does not run, and only the header row is
        // returned.
        for (i = nStart; i <= nEnd; i++)
        {
            j++;

            // Each row sets its own hover colour through inline onMouseOver and onMouseOut
            // handlers and restores the grey background on leave.
            s += "<TR style='background:#e5e5e5;' " +
                                    "onMouseOver=\"this.style.background='#1eeb70';\" " +
                                    "onMouseOut=\"this.style.background='#e5e5e5';\">" + "<TD align='center'>" + j + "</TD>";
            s += "<TD style='padding-left:4px; padding-right:4px;' >";
            s += "<a >" + DT.Rows[i][Name].ToString() + "</a>";
            // The second SetData argument, 'edit' or 'del', tells the client script which action
            // to take, and the same id and L appear in both links.
            s += "</TD>" + "<TD align='center' ><a href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L + "&T=edit','edit')\">Sửa</a></TD>"; ;
            s += "<TD align='center' ><a href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L + "&T=del','del')\">Xóa</a></TD>";
            s += "</TR>";
        }
        s += "</TBODY></table>";
        return s;
    }
    /// <summary>
    /// Recomputes the page count from DS.Tables[0] using NumPage rows per page, with the same
    /// rounding and page-1 fallback as ListView. Unlike ListView this method has no try block, so a
    /// NumPage of zero throws. It returns an empty string when there is at most one page, including
    /// when there are no rows.
    /// </summary>
    public static String Paging(DataSet DS, int NumPage, String L)
    {
        int intRecordCount, intPageCount, nPage;
        // Kiểm tra nếu tồn tại giá trị truyền tới trang hay không 
        if (FnKH3.CheckNumQ(HttpContext.Current.Request["Page"]) > 0)
        {
            nPage = Convert.ToInt32(HttpContext.Current.Request["Page"]);
        }
        else
        {
            nPage = 1;
        }
        int nPageEnd;
        DataTable dtb = DS.Tables[0];
        intRecordCount = dtb.Rows.Count;
        intPageCount = intRecordCount / NumPage;
        if (intRecordCount % NumPage > 0)
        {
            intPageCount++;
        }
        if (nPage < 1 || nPage > intPageCount)
        {
            nPage = 1;
        }
        // nPageEnd equals the page count, so LP3 lists every page number and not a window of them.
        nPageEnd = intPageCount;
        String s = "";
        if (intPageCount > 1)
        {
            s = "<div class='phantrang'>";
            s += "<div class='phantrang_con'>";
            s += "<ul>";
            // The header item shows the current page and the total, e.g. "Trang: 2/3".
            s = s + "<li>Trang: " + nPage.ToString() + "/" + intPageCount.ToString() + "</li>";
            s += LP3(L, nPage, NumPage, intPageCount, nPageEnd);
            s += "</ul>";
            s += "<div class='divclear'></div>";
            s += "</div>";
            s += "<div class='divclear'></div>";
            s += "</div>";
        }
        else
        {
            s = "";
        }
        return s;
    }
    /// <summary>
    /// Emits list items: a Back link or a greyed "&lt;&lt;" on the first page, then one item for
    /// each page 1..nPageEnd with the current page bold and unlinked, then a Next link or a greyed
    /// "&gt;&gt;" on the last page. The links are relative query strings
    /// "?L=&lt;L&gt;&amp;N=&lt;NumPage&gt;&amp;Page=&lt;n&gt;", so here L is a bare value and not a
    /// key=value fragment. For page 2 of 3, Back goes to Page=1, 1 and 3 are links, 2 is bold and
    /// Next goes to Page=3.
    /// </summary>
    public static String LP3(String L, int nPage, int NumPage, int nPageCount, int nPageEnd)
    {
        String s = "";
        int i;
        if (nPage > 1)
        {
            s += "<li><A HREF=?L=" + L + "&N=" + NumPage + "&Page=" + (nPage - 1).ToString() + ">Back</A></li>";
        }
        else
        {
            s += "<li><b><font color=#CCCCCC><<</font></b></li>";
        }
        for (i = 1; i <= nPageEnd; i++)
        {
            if (i == nPage)
            {
                s = s + "<li><b>" + i.ToString() + "</b></li>";
            }
            else
            {
                s += "<li><A HREF=?L=" + L + "&N=" + NumPage + "&Page=" + i.ToString() + ">" + i.ToString() + "</A></li>";
            }
        }
        if (nPage < nPageCount)
        {
            s += "<li><A HREF=?L=" + L + "&N=" + NumPage + "&Page=" + (nPage + 1).ToString() + ">Next</A></li>";
        }
        else
        {
            s += "<li><b><font color=#CCCCCC>>></font></b></li>";
        }
        return s;
    }

    /// <summary>
    /// Renders a product list: a thumbnail with the name, a price, a status label and edit and
    /// delete links. Session["admin"] must be set, because ToString is called on it for every row
    /// and throws on null. The status column must hold an integer for int.Parse. Each row also runs
    /// one GetProType query.
    /// </summary>
    public static String DisplayRecordCol(int nStart, int nEnd, DataTable DT, String L)
    {
        String Price;
        String s = "";
        int i;
        int j = 0;
        s = "<TABLE style=' border:solid #CCCCCC 1px' width='754'  >";
        s += "<TBODY>";
        s += "<TR style='FONT-WEIGHT: bold; BACKGROUND: #00ccff; COLOR: #ffffff'>";
        s += "<TD width=50 align=center>STT</TD>";
        s += "<TD style='PADDING-RIGHT: 4px; PADDING-LEFT: 4px; WIDTH: 550px'><A>Tựa đề</A></TD>";
        s += "<TD  align=center style='WIDTH: 200px'><A>Giá tiền</A></TD>";
        s += "<TD  align=center style='WIDTH: 100px'><A>Hiển thị</A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A>&nbsp;Sửa&nbsp;</A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A >&nbsp;Xóa&nbsp;</A></TD></TR>";
        for (i = nStart; i <= nEnd; i++)
        {
            // FnKH3.SetPrice receives the raw NewPrice value and the UnitPrice text, and its
            // result is printed before the unitprice text in the price cell.
            Price = FnKH3.SetPrice(DT.Rows[i]["NewPrice"], DT.Rows[i]["UnitPrice"].ToString());

            j++;

            s += "<TR style='background:#e5e5e5;' " +
                                    "onMouseOver=\"this.style.background='#1eeb70';\" " +
                                    "onMouseOut=\"this.style.background='#e5e5e5';\">" + "<TD align='center'>" + j + "</TD>";
            s += "<TD style='padding-left:4px; padding-right:4px;' >";
            // The image URL is "<Session admin>/sanpham/<image>", relative to the current page.
            s += "<a ><img align=left width=80 hspace=5 src='" + HttpContext.Current.Session["admin"].ToString() + "/sanpham/" + DT.Rows[i]["image"].ToString() + "' >" + DT.Rows[i]["Name"].ToString() + "</a>";
            s += "</TD>" + "<TD align='center' >" + Price + " " + DT.Rows[i]["unitprice"].ToString() + "</TD>";
            s = s + "<TD align='center' >" + GetProType(int.Parse(DT.Rows[i]["status"].ToString())) + "</TD>";
            // The edit link always uses L=CTSP and carries the request's DMSP value, encoded
            // through QueryValueForScript. The delete link uses the caller's L fragment instead.
            s += "<TD align='center' ><a href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&L=CTSP&DMSP=" + QueryValueForScript(HttpContext.Current.Request["DMSP"]) + "&T=edit','edit')\">Sửa</a></TD>"; ;
            s += "<TD align='center' ><a href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L + "&T=del','del')\">Xóa</a></TD>";
            s += "</TR>";
        }
        s += "</TBODY></table>";
        return s;
    }
    /// <summary>
    /// URL-encodes the value so it fits as a query parameter, then JavaScript-string-encodes the
    /// result so it can sit inside the single-quoted SetData argument. The order matters: the URL
    /// decoding on the far end would otherwise see the JavaScript escapes.
    /// </summary>
    private static String QueryValueForScript(String value)
    {
        return HttpUtility.JavaScriptStringEncode(HttpUtility.UrlEncode(value));
    }
    /// <summary>
    /// Runs a query for the tblProType rows whose id_status equals Index and returns the name
    /// column of the first row, or an empty string when no row matches.
    /// </summary>
    public static String GetProType(int Index)
    {
        DataSet DS = new Connector().getDataDS("select * from tblProType where id_status=" + Index + "", null, false);
        if (DS.Tables[0].Rows.Count > 0)
        {
            return DS.Tables[0].Rows[0]["name"].ToString();
        }
        else
        {
            return "";
        }
    }
    /// <summary>
    /// Renders a list of Name and DateCreate. DateCreate is printed with ToString, so its format
    /// follows the server's current culture. The edit link always uses L=CTTT, and the DMTT
    /// parameter it sends takes its value from the request's DSTT key. The delete link uses the
    /// caller's L.
    /// </summary>
    public static String DisplayRecordCol1(int nStart, int nEnd, DataTable DT, String L)
    {
        String s = "";
        int i;
        int j = 0;
        s = "<TABLE style=' border:solid #CCCCCC 1px' width='754'  >";
        s += "<TBODY>";
        s += "<TR style='FONT-WEIGHT: bold; BACKGROUND: #00ccff; COLOR: #ffffff'>";
        s += "<TD width=50 align=center>STT</TD>";
        s += "<TD style='PADDING-RIGHT: 4px; PADDING-LEFT: 4px; WIDTH: 550px'><A>Tựa đề</A></TD>";
        s += "<TD  align=center style='WIDTH: 200px'><A>Ngày tạo</A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A>&nbsp;Sửa&nbsp;</A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A >&nbsp;Xóa&nbsp;</A></TD></TR>";
        for (i = nStart; i <= nEnd; i++)
        {
            j++;

            s += "<TR style='background:#e5e5e5;' " +
                                    "onMouseOver=\"this.style.background='#1eeb70';\" " +
                                    "onMouseOut=\"this.style.background='#e5e5e5';\">" + "<TD align='center'>" + j + "</TD>";
            s += "<TD style='padding-left:4px; padding-right:4px;' >";
            s += "<a >" + DT.Rows[i]["Name"].ToString() + "</a>";
            s += "</TD>";
            s += "<TD align='center' >" + DT.Rows[i]["DateCreate"].ToString() + "</TD>";
            s += "<TD align='center' ><a href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&L=CTTT&DMTT=" + QueryValueForScript(HttpContext.Current.Request["DSTT"]) + "&T=edit','edit')\">Sửa</a></TD>"; ;
            s += "<TD align='center' ><a href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L + "&T=del','del')\">Xóa</a></TD>";
            s += "</TR>";
        }
        s += "</TBODY></table>";
        return s;
    }
    /// <summary>
    /// Like DisplayRecordCol5, but the edit link uses fragment L1 and the delete link L2, and the
    /// Title column is shown. The STT number is i + 1, the absolute row position, so page 2 at 10
    /// per page starts at 11 rather than 1.
    /// </summary>
    public static String DisplayRecordCol4(int nStart, int nEnd, DataTable DT, String L1, String L2)
    {
        String s = "";
        int i;
        int j = 0;
        s = "<TABLE style=' border:solid #CCCCCC 1px' width='754'  >";
        s += "<TBODY>";
        s += "<TR style='FONT-WEIGHT: bold; BACKGROUND: #00ccff; COLOR: #ffffff'>";
        s += "<TD width=50 align=center>STT</TD>";
        s += "<TD style='PADDING-RIGHT: 4px; PADDING-LEFT: 4px; WIDTH: 550px'><A>Tựa đề tập tin upload</A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A>&nbsp;Sửa&nbsp;</A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A >&nbsp;Xóa&nbsp;</A></TD></TR>";
        for (i = nStart; i <= nEnd; i++)
        {
            j++;

            s += "<TR style='background:#e5e5e5;' " +
                                    "onMouseOver=\"this.style.background='#1eeb70';\" " +
                                    "onMouseOut=\"this.style.background='#e5e5e5';\">" + "<TD align='center'>" + (i + 1) + "</TD>";
            s += "<TD style='padding-left:4px; padding-right:4px;' >";
            s += "<a >" + DT.Rows[i]["Title"].ToString() + "</a>";
            s += "</TD>" + "<TD align='center' ><a style='color:#0000FF' href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L1 + "&T=edit','edit')\">Sửa</a></TD>"; ;
            s += "<TD align='center' ><a style='color:#FF0000' href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L2 + "&T=del','del')\">Xóa</a></TD>";
            s += "</TR>";
        }
        s += "</TBODY></table>";
        return s;
    }
    /// <summary>
    /// Same layout and numbering as DisplayRecordCol4, but shows the Name column instead of Title.
    /// </summary>
    public static String DisplayRecordCol6(int nStart, int nEnd, DataTable DT, String L1, String L2)
    {
        String s = "";
        int i;
        int j = 0;
        s = "<TABLE style=' border:solid #CCCCCC 1px' width='754'  >";
        s += "<TBODY>";
        s += "<TR style='FONT-WEIGHT: bold; BACKGROUND: #00ccff; COLOR: #ffffff'>";
        s += "<TD width=50 align=center>STT</TD>";
        s += "<TD style='PADDING-RIGHT: 4px; PADDING-LEFT: 4px; WIDTH: 550px'><A>Tựa đề </A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A>&nbsp;Sửa&nbsp;</A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A >&nbsp;Xóa&nbsp;</A></TD></TR>";
        for (i = nStart; i <= nEnd; i++)
        {
            j++;

            s += "<TR style='background:#e5e5e5;' " +
                                    "onMouseOver=\"this.style.background='#1eeb70';\" " +
                                    "onMouseOut=\"this.style.background='#e5e5e5';\">" + "<TD align='center'>" + (i + 1) + "</TD>";
            s += "<TD style='padding-left:4px; padding-right:4px;' >";
            s += "<a >" + DT.Rows[i]["Name"].ToString() + "</a>";
            s += "</TD>" + "<TD align='center' ><a style='color:#0000FF' href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L1 + "&T=edit','edit')\">Sửa</a></TD>"; ;
            s += "<TD align='center' ><a style='color:#FF0000' href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L2 + "&T=del','del')\">Xóa</a></TD>";
            s += "</TR>";
        }
        s += "</TBODY></table>";
        return s;
    }
    /// <summary>
    /// Produces the same rows as DisplayRecordCol4 for the same arguments; only the text of the
    /// title header differs.
    /// </summary>
    public static String DisplayRecordCol7(int nStart, int nEnd, DataTable DT, String L1, String L2)
    {
        String s = "";
        int i;
        int j = 0;
        s = "<TABLE style=' border:solid #CCCCCC 1px' width='754'  >";
        s += "<TBODY>";
        s += "<TR style='FONT-WEIGHT: bold; BACKGROUND: #00ccff; COLOR: #ffffff'>";
        s += "<TD width=50 align=center>STT</TD>";
        s += "<TD style='PADDING-RIGHT: 4px; PADDING-LEFT: 4px; WIDTH: 550px'><A>Tựa đề </A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A>&nbsp;Sửa&nbsp;</A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A >&nbsp;Xóa&nbsp;</A></TD></TR>";
        for (i = nStart; i <= nEnd; i++)
        {
            j++;

            s += "<TR style='background:#e5e5e5;' " +
                                    "onMouseOver=\"this.style.background='#1eeb70';\" " +
                                    "onMouseOut=\"this.style.background='#e5e5e5';\">" + "<TD align='center'>" + (i + 1) + "</TD>";
            s += "<TD style='padding-left:4px; padding-right:4px;' >";
            s += "<a >" + DT.Rows[i]["Title"].ToString() + "</a>";
            s += "</TD>" + "<TD align='center' ><a style='color:#0000FF' href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L1 + "&T=edit','edit')\">Sửa</a></TD>"; ;
            s += "<TD align='center' ><a style='color:#FF0000' href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L2 + "&T=del','del')\">Xóa</a></TD>";
            s += "</TR>";
        }
        s += "</TBODY></table>";
        return s;
    }
    /// <summary>
    /// Here the Title column holds an image file name. It is shown at 100x100 from the relative
    /// path "&lt;Id_store&gt;/sanpham/&lt;Title&gt;", and the numeric Id_store forms the first path
    /// segment.
    /// </summary>
    public static String DisplayRecordCol8(int nStart, int nEnd, DataTable DT, String L1, String L2, int Id_store)
    {
        String s = "";
        int i;
        int j = 0;
        s = "<TABLE style=' border:solid #CCCCCC 1px' width='754'  >";
        s += "<TBODY>";
        s += "<TR style='FONT-WEIGHT: bold; BACKGROUND: #00ccff; COLOR: #ffffff'>";
        s += "<TD width=50 align=center>STT</TD>";
        s += "<TD style='PADDING-RIGHT: 4px; PADDING-LEFT: 4px; WIDTH: 550px'><A> </A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A>&nbsp;Sửa&nbsp;</A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A >&nbsp;Xóa&nbsp;</A></TD></TR>";
        for (i = nStart; i <= nEnd; i++)
        {
            j++;

            s += "<TR style='background:#e5e5e5;' " +
                                    "onMouseOver=\"this.style.background='#1eeb70';\" " +
                                    "onMouseOut=\"this.style.background='#e5e5e5';\">" + "<TD align='center'>" + (i + 1) + "</TD>";
            s += "<TD style='padding-left:4px; padding-right:4px;' >";

            // Id_store is an int, so concatenating it prints its decimal digits as the folder
            // name.
            s += "<a ><img src='" + Id_store + "/sanpham/" + DT.Rows[i]["Title"].ToString() + "' width=100 height=100></a>";
            s += "</TD>" + "<TD align='center' ><a style='color:#0000FF' href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L1 + "&T=edit','edit')\">Sửa</a></TD>"; ;
            s += "<TD align='center' ><a style='color:#FF0000' href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L2 + "&T=del','del')\">Xóa</a></TD>";
            s += "</TR>";
        }
        s += "</TBODY></table>";
        return s;
    }
    /// <summary>
    /// Shows the Title and content columns as plain text under login-name and password headers. An
    /// extra link per row goes straight to "?L=TV-IMG&amp;idTV=&lt;id&gt;" through a normal href,
    /// without using SetData. Numbering is absolute, i + 1.
    /// </summary>
    public static String DisplayRecordCol9(int nStart, int nEnd, DataTable DT, String L1, String L2)
    {
        String s = "";
        int i;
        int j = 0;
        s = "<TABLE style=' border:solid #CCCCCC 1px' width='754'  >";
        s += "<TBODY>";
        s += "<TR style='FONT-WEIGHT: bold; BACKGROUND: #00ccff; COLOR: #ffffff'>";
        s += "<TD width=50 align=center>STT</TD>";
        s += "<TD style='PADDING-RIGHT: 4px; PADDING-LEFT: 4px; WIDTH: 300px'><A>Tên đăng nhập </A></TD>";
        s += "<TD style='PADDING-RIGHT: 4px; PADDING-LEFT: 4px; WIDTH: 250px'><A>Mật khẩu </A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A>Hình ảnh</A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A>&nbsp;Sửa&nbsp;</A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A >&nbsp;Xóa&nbsp;</A></TD></TR>";
        for (i = nStart; i <= nEnd; i++)
        {
            j++;

            s += "<TR style='background:#e5e5e5;' " +
                                    "onMouseOver=\"this.style.background='#1eeb70';\" " +
                                    "onMouseOut=\"this.style.background='#e5e5e5';\">" + "<TD align='center'>" + (i + 1) + "</TD>";
            s += "<TD style='padding-left:4px; padding-right:4px;' >";
            s += "<a >" + DT.Rows[i]["Title"].ToString() + "</a>";
            s += "</TD>";
            s += "<TD style='padding-left:4px; padding-right:4px;' >";
            s += "<a >" + DT.Rows[i]["content"].ToString() + "</a>";
            s += "</TD>";
            // This link passes only the row id, so the target page gets no L1 or L2 fragment.
            s += "<TD align='center' ><a style='color:#0000FF' href=\"?L=TV-IMG&idTV=" + DT.Rows[i]["id"].ToString() + "\">Cập nhật</a></TD>";
            s += "<TD align='center' ><a style='color:#0000FF' href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L1 + "&T=edit','edit')\">Sửa</a></TD>"; ;
            s += "<TD align='center' ><a style='color:#FF0000' href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L2 + "&T=del','del')\">Xóa</a></TD>";
            s += "</TR>";
        }
        s += "</TBODY></table>";
        return s;
    }

    /// <summary>
    /// Shows only a 100x100 image, taken from "upload/&lt;images&gt;", plus the edit and delete
    /// links. There is no title column, and numbering is absolute, i + 1.
    /// </summary>
    public static String DisplayRecordCol10(int nStart, int nEnd, DataTable DT, String L1, String L2)
    {
        String s = "";
        int i;
        int j = 0;
        s = "<TABLE style=' border:solid #CCCCCC 1px' width='754'  >";
        s += "<TBODY>";
        s += "<TR style='FONT-WEIGHT: bold; BACKGROUND: #00ccff; COLOR: #ffffff'>";
        s += "<TD width=50 align=center>STT</TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A>Hình ảnh</A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A>&nbsp;Sửa&nbsp;</A></TD>";
        s += "<TD  align=center style='WIDTH: 50px'><A >&nbsp;Xóa&nbsp;</A></TD></TR>";
        for (i = nStart; i <= nEnd; i++)
        {
            j++;

            s += "<TR style='background:#e5e5e5;' " +
                                    "onMouseOver=\"this.style.background='#1eeb70';\" " +
                                    "onMouseOut=\"this.style.background='#e5e5e5';\">" + "<TD align='center'>" + (i + 1) + "</TD>";
            s += "<TD style='padding-left:4px; padding-right:4px;' >";
            s += "<a ><img src='upload/" + DT.Rows[i]["images"].ToString() + "' width=100 height=100></a>";
            s += "</TD>";
            s += "<TD align='center' ><a style='color:#0000FF' href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L1 + "&T=edit','edit')\">Sửa</a></TD>"; ;
            s += "<TD align='center' ><a style='color:#FF0000' href=\"javascript:SetData('id=" + DT.Rows[i]["id"].ToString() + "&" + L2 + "&T=del','del')\">Xóa</a></TD>";
            s += "</TR>";
        }
        s += "</TBODY></table>";
        return s;
    }
}
