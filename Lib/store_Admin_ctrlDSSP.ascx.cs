/*
 * Lists the products of the category given by the DMSP request value, one page at a time, and on
 * first load can also delete a product and its images. Page_Load reads the page size from N, with
 * 15 as the default, and stores it in RECORDS_PER_PAGE. On a non-postback it then handles any
 * deletion, sets the heading and calls ListView. ListView queries the product rows, clamps the
 * page number and computes the first and last row index. It then writes the rendered rows and the
 * paging links into DSSP.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Web.Profile;

public partial class store_Admin_ctrlDSSP : System.Web.UI.UserControl
{
    /// <summary>
    /// Holds the raw DMSP request value and is reassigned on every load.
    /// </summary>
    public string sDMSP = "";
    private clsConnectKH3 cConn = new clsConnectKH3();
    /// <summary>
    /// Set on each request from NumPage and used by ListView as the divisor for the page count.
    /// </summary>
    private short RECORDS_PER_PAGE;
    int NumPage, Index;
    protected void Page_Load(object sender, EventArgs e)
    {
        sDMSP = Request["DMSP"];

        if (FnKH3.CheckNumQ(Request["N"]) > 0)
        {
            NumPage = int.Parse(Request["N"]);
        }
        else
        {
            NumPage = 15;
        }

        // Int16.Parse throws for a NumPage above 32767, and nothing in Page_Load catches it.
        RECORDS_PER_PAGE = Int16.Parse(NumPage.ToString());
        if (!Page.IsPostBack)
        {
            // Phan xoa san pham
            if (FnKH3.CheckNumQ(Request["Id"]) > 0)
            {
                if (Request["T"] == "del")
                {
                    long idProduct;
                    // If parsing fails, idProduct stays 0, so both deletes target id 0.
                    long.TryParse(Request["id"], out idProduct);

                    // Xoa ca hinh anh tuong ung
                    string str = "delete tblimage where id_product=" + idProduct;
                    // Image rows go first and their result is ignored, so the message below
                    // reflects only the product delete.
                    new Connector().ExecuteQuery(str, null, false);

                    str = "delete tblproduct where id=" + idProduct;
                    if (new Connector().ExecuteQuery(str, null, false) == true)
                    {
                        Aler.InnerHtml = FnKH3.AlertMsg("Xóa thông tin hoàn tất.");
                    }
                    else
                    {
                        Aler.InnerHtml = FnKH3.AlertMsg("Xóa thông tin không hoàn tất.");
                    }
                }
            }
            // The heading comes from FnKH3.LoadTitle, not from the LoadTitle method in this class.
            gioithieuCTy.InnerHtml =  FnKH3.LoadTitle();
            ListView();
        }
    }

    /// <summary>
    /// Builds "outer :: own" from tblglobal. For example, parent title A and category title B give
    /// "A :: B", and no parent row gives just "B". If the category row itself is missing,
    /// gioithieuCTy is left unchanged.
    /// </summary>
    protected void LoadTitle()
    {
        string str = "";
        long idDMSP;
        long.TryParse(Request["DMSP"], out idDMSP);

        // Lay ra danh muc cha cao nhat
        string strQuery = "select * from tblglobal where id=( select id_parents from tblglobal where id=" + idDMSP + ")";
        DataSet ds1 = new Connector().getDataDS(strQuery, null, false);
        if (ds1.Tables[0].Rows.Count > 0)
        {
            str = ds1.Tables[0].Rows[0]["catetitle"].ToString();
        }

        // Lay ra danh muc cha gan nhat
        strQuery = "select * from tblglobal where id=" + idDMSP;
        ds1 = new Connector().getDataDS(strQuery, null, false);
        if (ds1.Tables[0].Rows.Count > 0)
        {
            if (str != "")
            {
                str = str + " :: " + ds1.Tables[0].Rows[0]["catetitle"].ToString();
            }
            else
            {
                str +=  ds1.Tables[0].Rows[0]["catetitle"].ToString();
            }
            gioithieuCTy.InnerHtml = str;
        }
        
    }

    public void ListView()
    {
        try
        {
            // Khai bao bien
            int currentPage;
            int count, pageCount;
            int first, last;
            long idDMSP;
            // A non-numeric DMSP leaves idDMSP at 0, so the query asks for id_global=0.
            long.TryParse(Request["DMSP"], out idDMSP);
            // Lay DataSet dua vao DataView
            string strQuery = "select * from tblproduct where id_global=" + idDMSP + " order by id desc";
            DataSet ds = new Connector().getDataDS(strQuery, null, false);
            // Kiem tra xem DataSet co rong khong
            if (ds.Tables["Table"].Rows.Count > 0)
            {
                // Neu currentPage chua dc gan -> 1
                if (FnKH3.CheckNumQ(Request["Page"]) > 0)
                    currentPage = Convert.ToInt32(Request["Page"]);
                else
                    currentPage = 1;

                // Danh ktl cho DataView
                DataTable dt =  ds.Tables[0];
                DataView dv = dt.DefaultView;
               
                // Get so dong
                count = dv.Table.Rows.Count;
                // Tinh tong so trang
                pageCount = count / RECORDS_PER_PAGE;
                // Integer division is rounded up. For example, 37 rows at 15 per page give
                // 37/15=2, and the remainder 7 makes it 3 pages.
                if ((count % RECORDS_PER_PAGE) > 0)
                    pageCount = pageCount + 1;
                // Kiem tra neu currentPage <1 or > pageCount the set currentPage =1
                if (currentPage < 1 || currentPage > pageCount)
                    currentPage = 1;
                // Start va End cua 1 page
                first = RECORDS_PER_PAGE * (currentPage - 1);
                // With 37 rows, page 3 gives first=30 and last=44, which is cut to 36 below. A
                // page such as 5 is out of range and falls back to 1, giving rows 0 to 14.
                last = first + RECORDS_PER_PAGE - 1;
                // Kiem tra gia tri cuoi
                if (last > count - 1)
                    last = count - 1;
                
                // The links carry the raw, URL-encoded Page value rather than the clamped
                // currentPage. Paging receives the whole DataSet and NumPage.
                DSSP.InnerHtml = FnPagingKH3.DisplayRecordCol(first, last, dt, "L=DMSP&DMSP=" + HttpUtility.UrlEncode(Request["DMSP"]) + "&N=" + HttpUtility.UrlEncode(Request["N"]) + "&Page=" + HttpUtility.UrlEncode(Request["Page"]))
                                   + FnPagingKH3.Paging(ds, NumPage, "DMSP&DMSP=" + HttpUtility.UrlEncode(Request["DMSP"]));
            }
            else
            {
                // Shown when the category has no product rows.
                DSSP.InnerHtml = "Chưa có thông tin.";
            }
        }
        catch (Exception)
        {
            // Any failure while listing writes a plain message straight to the response and leaves
            // DSSP untouched.
            Response.Write("Loi Load dich vu.");
        }
    }
}
