/*
 * Builds SQL filter fragments from search text and image paths or HTML cells from data rows. The
 * two filter builders split text on double quotes and pass the pieces, and then the whole text, to
 * helper objects; text with no quote past its first character becomes one condition with single
 * quotes doubled. Each path method reads an image column from one row and returns a placeholder
 * when the value is "N/A" in any case, or else "../store/{store id}/{appSettings folder}/{file}".
 */
using System;
using System.Data;
using System.Configuration;

public class clsFind
{
    private StorePageBuilder c1 = new StorePageBuilder();
    public clsFind()
    {
    }

    public string BuildTitleFilter(string sTitle, string strText)
    {
        clsConnect P_C = new clsConnect();
        string strFT;
        string[] strSplit = null;
        int i;
        // A quote only at index 0 gives LastIndexOf 0, so no split happens and the quote stays
        // inside the plain LIKE text. For "\"red shoe\"" the last quote is at 9, giving the single
        // piece "red shoe".
        if (strText.LastIndexOf("\"") > 0)
        {
            strSplit = strText.Split(new Char[] { '"' }, StringSplitOptions.RemoveEmptyEntries);
        }
        strFT = "";
        if (strSplit != null && strSplit.Length > 0)
        {
            for (i = 0; i <= strSplit.Length - 1; i += 1)
            {
                strFT += P_C.BuildSearchCondition(strSplit, sTitle, i);
            }
            // After the loop i equals strSplit.Length, so the remainder call gets the piece count,
            // for example 2 for two pieces.
            strFT += P_C.BuildSearchRemainder(strText, strSplit, i, sTitle);
        }
        else
        {
            // Only strText is escaped; sTitle is inserted as given. For example, sTitle "Name" and
            // text O'Neil give: Name Like N'%O''Neil%'.
            strFT = sTitle + " Like N'%" + strText.Replace("'", "''") + "%'";
        }
        return strFT;
    }
    

    public string BuildNameFilter(string sTitle, string strText)
    {
        string strFT;
        string[] strSplit = null;
        int i;

        // Uses the same quote test as BuildTitleFilter, but the pieces go to the StorePageBuilder
        // field instead of a new clsConnect.
        if (strText.LastIndexOf("\"") > 0)
        {
            strSplit = strText.Split(new Char[] { '"' }, StringSplitOptions.RemoveEmptyEntries);
        }
        strFT = "";
        if (strSplit != null && strSplit.Length > 0)
        {
            for (i = 0; i <= strSplit.Length - 1; i++)
            {
                if (strSplit[i].Length > 0)
                {
                    strFT += c1.BuildConditionClause(strSplit, sTitle, i);
                }
            }
            strFT += c1.BuildConditionRemainder(strText, strSplit, sTitle, i);
        }
        else
        {
            // Unquoted text is matched exactly with = rather than with a LIKE pattern, and the
            // fragment ends in a space.
            strFT = sTitle + " = N'" + strText.Replace("'", "''") + "' ";
        }
        return strFT;
    }


    public string BuildImageCells(DataSet DS, int Id_Supplier)
    {
        int i;
        string strImage = "";
        string strLinkSup = "";
        string strCells = "";
        int Id_Color = 0;
        int Count = DS.Tables[0].Rows.Count;
        // A single row returns an empty string, so cells are built only for two or more rows; zero
        // rows also yields an empty string because the loop does not run.
        if (Count == 1)
        {
            return "";
        }
        else
        {
            for (i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
            {
                strImage = DS.Tables[0].Rows[i]["imageS"].ToString().ToUpper();
                // Because of the upper-casing, "n/a" is also skipped. Id_Color rises only for
                // emitted cells, so ids stay consecutive (img0, img1, ...) even when rows are
                // skipped.
                if (!strImage.Equals("N/A"))
                {
                    // The file name comes from the raw imageS value, not the upper-cased copy used
                    // for the test.
                    strLinkSup = "../store/" + DS.Tables[0].Rows[i]["Id_Store"].ToString() + "/" + ConfigurationManager.AppSettings["product"] + "/" +
                                DS.Tables[0].Rows[i]["imageS"];

                    strCells += "<TD id=img" + Id_Color + " onMouseOver=\"ChangeImage('img" + Id_Color + "')\"" 
                                    + " Style = 'BORDER-LEFT-COLOR: #999999; BORDER-BOTTOM-COLOR: #999999; BORDER-TOP-COLOR: #999999; BORDER-COLLAPSE: collapse; BORDER-RIGHT-COLOR: #999999' width=30 height=30>";
					strCells += "<img src='" + strLinkSup + "' width=56 height=56 class='border-item' />";
                    Id_Color += 1;
                }
            }
            return strCells;
        }
    }


    /// <summary>
    /// i must be a valid row index in the first table, or the row indexer throws.
    /// </summary>
    public string ProductImagePath(DataSet DS, int i)
    {
        if (DS.Tables[0].Rows[i]["Image"].ToString().ToUpper() == "N/A")
        {
            return "store/images/no-pic/np3.gif";
        }
        else
        {
            return "../store/" + DS.Tables[0].Rows[i]["Id_Store"].ToString() + "/" + ConfigurationManager.AppSettings["product"] + "/" +
                    DS.Tables[0].Rows[i]["Image"].ToString();
        }
    }

    /// <summary>
    /// Same as ProductImagePath, but uses the "home" folder setting and a different placeholder.
    /// </summary>
    public string HomeImagePath(DataSet DS, int i)
    {
        if (DS.Tables[0].Rows[i]["Image"].ToString().ToUpper() == "N/A")
        {
            return "store/images/no-pic/partner.gif";
        }
        else
        {
            return "../store/" + DS.Tables[0].Rows[i]["Id_Store"].ToString() + "/" + ConfigurationManager.AppSettings["home"] + "/" +
                    DS.Tables[0].Rows[i]["Image"].ToString();
        }
    }

    /// <summary>
    /// Same logic as ProductImagePath, but reads a DataTable directly instead of the first table of
    /// a DataSet.
    /// </summary>
    public string ProductImagePathFromTable(DataTable DT, int i)
    {
        if (DT.Rows[i]["Image"].ToString().ToUpper() == "N/A")
        {
            return "store/images/no-pic/np3.gif";
        }
        else
        {
            return "../store/" + DT.Rows[i]["Id_Store"].ToString() + "/" + ConfigurationManager.AppSettings["product"] + "/" +
                    DT.Rows[i]["Image"].ToString();
        }
    }

    public string ImagePathById(DataSet DS, int i)
    {
        if (DS.Tables[0].Rows[i]["Image"].ToString().ToUpper() == "N/A")
        {
            return "store/images/no-pic/no-image.gif";
        }
        else
        {
            // Takes the directory from the "Id" column rather than "Id_Store".
            return "../store/" + DS.Tables[0].Rows[i]["Id"].ToString() + "/" + ConfigurationManager.AppSettings["home"] + "/" +
                   DS.Tables[0].Rows[i]["Image"].ToString();
        }
    }

    /// <summary>
    /// Reads the lowercase "id_Store" column name and uses the "newevent" folder setting.
    /// </summary>
    public string NewEventImagePath(DataTable DT, int i)
    {
        if (DT.Rows[i]["Image"].ToString().ToUpper() == "N/A")
        {
            return "store/images/no-pic/np3.gif";
        }
        else
        {
            return "../store/" + DT.Rows[i]["id_Store"].ToString() + "/" + ConfigurationManager.AppSettings["newevent"] + "/" +
                    DT.Rows[i]["Image"].ToString();
        }
    }

    public string NewEventImagePathWithFilter(DataSet DS, int i, string sF)
    {
        if (DS.Tables[0].Rows[i]["Image"].ToString().ToUpper() == "N/A")
        {
            return "store/images/no-pic/np3.gif";
        }
        else
        {
            return "../store/" + DS.Tables[0].Rows[i]["id_Store"].ToString() + "/" + ConfigurationManager.AppSettings["newevent"] + "/" +
                    DS.Tables[0].Rows[i]["Image"].ToString();
        }
    }

    /// <summary>
    /// Tests and builds the path from the ImageSalePromotion column instead of Image, under the
    /// "product" folder.
    /// </summary>
    public string SalePromotionImagePath(DataTable DT, int i)
    {
        if (DT.Rows[i]["ImageSalePromotion"].ToString().ToUpper() == "N/A")
        {
            return "store/images/no-pic/np3.gif";
        }
        else
        {
            return "../store/" + DT.Rows[i]["id_Store"].ToString() + "/" + ConfigurationManager.AppSettings["product"] + "/" +
                    DT.Rows[i]["ImageSalePromotion"].ToString();
        }
    }
}
