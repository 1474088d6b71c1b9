/*
 * Turns search text into SQL condition fragments and turns data rows into relative image URLs or
 * HTML table cells. The two filter methods split quoted text into pieces and join what helper
 * objects build for each piece and for the remainder. Without quotes they fall back to a single
 * LIKE or numeric equality test. Every image method checks a column for "N/A" in any letter case
 * and returns a fixed placeholder, otherwise "../store/{folder id}/{appSettings folder}/{file}".
 */
using System;
using System.Data;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Data.SqlClient;
using System.Globalization;
public class clsFindKH3
{
    /// <summary>
    /// Shared by every call to BuildNameFilter on this instance.
    /// </summary>
    cls1KH3 c1 = new cls1KH3();
    public clsFindKH3()
    {
    }   
    public string BuildTitleFilter(string sTitle, string strText)
    {
        clsConnectKH3 con = new clsConnectKH3();
    
        string[] strlive = null;
        string SQLstr;
        int i;
        //cat chuoi thanh mang
   
        if (strText.LastIndexOf("\"") > 0)
        {
            strlive = strText.Split(new string[] { "\"" }, StringSplitOptions.RemoveEmptyEntries);
        }
    
        SQLstr = "";
        if (strlive != null && strlive.Length > 0)
        {
            for (i = 0; i <= strlive.Length - 1; i++)
            {
                SQLstr += con.BuildSearchCondition(strlive, sTitle, i);
            }
            // After the loop i equals strlive.Length, and that value is what the remainder builder
            // receives.
            SQLstr += con.BuildSearchRemainder(strText, strlive, i, sTitle);

        }
        else
        {
            // Doubling single quotes keeps the text inside the N'...' literal, so O'Neil gives
            // "Name Like N'%O''Neil%'".
            SQLstr = sTitle + " Like N'%" + strText.Replace("'", "''") + "%'"; 
        }
       
        return SQLstr;
    }
    public string BuildNameFilter(string sTitle, string strText)
    {    
        string[] strlive = null;
        string SQLstr;
        int i;
        //cat chuoi thanh mang
        if (strText.LastIndexOf("\"") > 0)
        {
            strlive = strText.Split(new string[] { "\"" }, StringSplitOptions.RemoveEmptyEntries);
        }
        SQLstr = "";
        if (strlive != null && strlive.Length > 0)
        {
            for (i = 0; i <= strlive.Length - 1; i++)
            {
                if (strlive[i].Length > 0)
                {
                    SQLstr += c1.BuildConditionClause(strlive, sTitle, i);
                }
            }
            // i is strlive.Length here, as in BuildTitleFilter.
            SQLstr += c1.BuildConditionRemainder(strText, strlive, sTitle, i);
        }
        else
        {
            // Without quotes the text must be a plain number: "12.5" gives "Price = 12.5 ", but
            // "abc" or "1,000" throws FormatException, since Float style allows no thousands
            // separator.
            decimal number = decimal.Parse(strText, NumberStyles.Float, CultureInfo.InvariantCulture);
            SQLstr = sTitle + " = " + number.ToString(CultureInfo.InvariantCulture) + " ";
        }
        return SQLstr;
    }

    public string BuildImageCells(DataSet DS, int Id_Supplier)
    {
        int i;
        string linkthuaa;
        string textall = "";
        string tk = "";
        int SL = 0;
        // Exactly one row yields an empty string; zero rows also yield one because the loop never
        // runs.
        if (DS.Tables[0].Rows.Count == 1)
        {
            return "";
        }
        for (i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
        {
            tk = DS.Tables[0].Rows[i]["imageS"].ToString().ToUpper();
            // Rows whose imageS is "N/A" in any case add no cell.
            if (!(tk.Equals("N/A")))
            {
                linkthuaa = "../store/" + DS.Tables[0].Rows[i]["Id_Store"].ToString() + "/" + System.Configuration.ConfigurationManager.AppSettings["product"] + "/" + DS.Tables[0].Rows[i]["imageS"];
                // SL counts emitted cells, not rows, so ids stay img0, img1, … without gaps even
                // when rows are skipped, and each ChangeImage call gets its own cell's id.
                textall = textall + "<TD id=img" + SL + " onMouseOver=\"ChangeImage('img" + SL + "')\" Style = 'BORDER-LEFT-COLOR: #999999; BORDER-BOTTOM-COLOR: #999999; BORDER-TOP-COLOR: #999999; BORDER-COLLAPSE: collapse; BORDER-RIGHT-COLOR: #999999' width=30 height=30>";
                textall = textall + "<img src='" + linkthuaa + "' width=56 height=56 class='border-item' />";
                SL = SL + 1;
            }
        }




        return textall;
    }

    /// <summary>
    /// Example: Id_Store 7, product setting "products", Image "a.jpg" gives
    /// "../store/7/products/a.jpg"; a missing setting key makes that segment empty.
    /// </summary>
    public string ProductImagePath(DataSet DS,int i)
    {
 
        if (DS.Tables[0].Rows[i]["Image"].ToString().ToUpper() == "N/A")
        {
            return "store/images/no-pic/np3.gif";
        }
        else
        {
            return "../store/" + DS.Tables[0].Rows[i]["Id_Store"].ToString() + "/" + System.Configuration.ConfigurationManager.AppSettings["product"] + "/" + DS.Tables[0].Rows[i]["Image"].ToString();
        }
       
    }
    /// <summary>
    /// Same as ProductImagePath but uses the "home" folder setting and a different placeholder.
    /// </summary>
    public string HomeImagePath(DataSet DS, int i)
    {

        if (DS.Tables[0].Rows[i]["Image"].ToString().ToUpper() == "N/A")
        {
            return "store/images/no-pic/partner.gif";
        }
        else
        {
            return "../store/" + DS.Tables[0].Rows[i]["Id_Store"].ToString() + "/" + System.Configuration.ConfigurationManager.AppSettings["home"] + "/" + DS.Tables[0].Rows[i]["Image"].ToString();
        }

    }

    /// <summary>
    /// Same result as ProductImagePath, reading the DataTable directly.
    /// </summary>
    public string ProductImagePathFromTable(DataTable DT, int i)
    {

        if (DT.Rows[i]["Image"].ToString().ToUpper() == "N/A")
        {
            return "store/images/no-pic/np3.gif";
        }
        else
        {
            return "../store/" + DT.Rows[i]["Id_Store"].ToString() + "/" + System.Configuration.ConfigurationManager.AppSettings["product"] + "/" + DT.Rows[i]["Image"].ToString();
        }

    }
    /// <summary>
    /// Builds the folder from the Id column instead of Id_Store.
    /// </summary>
    public string ImagePathById(DataSet DS, int i)
    {

        if (DS.Tables[0].Rows[i]["Image"].ToString().ToUpper() == "N/A")
        {
            return "store/images/no-pic/no-image.gif";
        }
        else
        {
            return "../store/" + DS.Tables[0].Rows[i]["Id"].ToString() + "/" + System.Configuration.ConfigurationManager.AppSettings["home"] + "/" + DS.Tables[0].Rows[i]["Image"].ToString();
        }
    }


    /// <summary>
    /// Uses the "newevent" folder setting.
    /// </summary>
    public string NewEventImagePath(DataTable DT, int i)
    {

        if (DT.Rows[i]["Image"].ToString().ToUpper() == "N/A")
        {
            return "store/images/no-pic/np3.gif";
        }
        else
        {
            return "../store/" + DT.Rows[i]["id_Store"].ToString() + "/" + System.Configuration.ConfigurationManager.AppSettings["newevent"] + "/" + DT.Rows[i]["Image"].ToString();
        }

    }

    /// <summary>
    /// Reads the first table of the DataSet and builds the same path as NewEventImagePath.
    /// </summary>
    public string NewEventImagePathWithFilter(DataSet DS, int i,string sF)
    {

        if (DS.Tables[0].Rows[i]["Image"].ToString().ToUpper() == "N/A")
        {
            return "store/images/no-pic/np3.gif";
        }
        else
        {
            return "../store/" + DS.Tables[0].Rows[i]["id_Store"].ToString() + "/" + System.Configuration.ConfigurationManager.AppSettings["newevent"] + "/" + DS.Tables[0].Rows[i]["Image"].ToString();
        }

    }

    /// <summary>
    /// ImageSalePromotion serves both for the "N/A" test and as the file name, under the product
    /// folder.
    /// </summary>
    public string SalePromotionImagePath(DataTable DT, int i)
    {

        if (DT.Rows[i]["ImageSalePromotion"].ToString().ToUpper() == "N/A")
        {
            return "store/images/no-pic/np3.gif";
        }
        else
        {
            return "../store/" + DT.Rows[i]["id_Store"].ToString() + "/" + System.Configuration.ConfigurationManager.AppSettings["product"] + "/" + DT.Rows[i]["ImageSalePromotion"].ToString();
        }

    }


}
