/*
 * Builds HTML fragments and performs database reads and writes for per-store pages, using a
 * SqlConnection supplied by the caller and parameter helpers from clsConnectKH3. The writing
 * methods run stored procedures or SQL on that connection and open and close it themselves. Image
 * panels call SizePic for each picture, which reads the file from disk to scale its displayed size
 * into a 180-pixel box. The two condition builders each return one fragment of a WHERE clause,
 * which a caller joins in token order.
 */
using System;
using System.Data.SqlClient ;
using System.Data ;
using System.Web;
using System.Drawing;

public class cls1KH3
{
	public cls1KH3()
	{}
    
    /// <summary>
    /// Returns 1 without touching the database when sM is longer than 1500 characters, 2 once the
    /// insert has run, and 0 after a SqlException has been written to the current response. Empty
    /// cellphone and fax values are stored as "N/A", the marker that the banner and image methods
    /// here test for. Conn must arrive closed, because the method opens it itself and only a
    /// SqlException is caught.
    /// </summary>
    public int SaveContact(int Id_Stores, string sN, string sA, string sT, string sC, string sF, string sM, SqlConnection Conn)
    {
        clsConnectKH3 clsConnect = new clsConnectKH3();
        DataSet DS = new DataSet();

        string SqlN = "INSERT INTO TblContact (Id_Store, Name, Address, Tel, Cellphone, Fax, Message) VALUES(@Id_Store, @Name, @Address,@Tel ,@Cellphone ,@Fax ,@Message)";
        try
        {
            SqlCommand Cmd = new SqlCommand(SqlN, Conn);
            Cmd = clsConnect.SetValueI(Cmd, Id_Stores, "Id_Store", 4);
            Cmd = clsConnect.SetValueN(Cmd, sN, "Name", 70);
            Cmd = clsConnect.SetValueN(Cmd, sA, "Address", 70);
            Cmd = clsConnect.SetValueN(Cmd, sT, "Tel", 50);
            if (sC.Length > 0)
                Cmd = clsConnect.SetValueN(Cmd, sC, "Cellphone", 50);
            else
                Cmd = clsConnect.SetValueN(Cmd, "N/A", "Cellphone", 50);
            if (sF.Length > 0)
                Cmd = clsConnect.SetValueN(Cmd, sF, "Fax", 50);
            else
                Cmd = clsConnect.SetValueN(Cmd, "N/A", "Fax", 50);
            if (sM.Length <= 1500)
                Cmd = clsConnect.SetValueNT(Cmd, "Message", sM);
            else
                return 1;
            Cmd.Connection.Open();
            Cmd.ExecuteNonQuery();
            return 2;
        }
        catch (SqlException ex)
        {
            HttpContext.Current.Response.Write(ex);
            return 0;
        }
    }
	/// <summary>
	/// Records one visit in two places: the store-wide counter and a row per client IP address. If
	/// the store row holds CounterInc 41 and Counter true, 42 is written and returned. With Counter
	/// false the same write happens, but -1 is returned. With no store row, 1 is written and -1 is
	/// returned. Returns 0 on SqlException.
	/// </summary>
	public int UpdateVisitCounter(int Id_Stores,SqlConnection Conn)
	{
       
        clsConnectKH3 clsConnect = new clsConnectKH3();
		SqlCommand 			SqlTemp;
        SqlDataAdapter Adap;
		DataSet 			DataTemp= new DataSet();
		int 				imount=0;
		bool 				bCounter = false;
		
		try
		{
            Adap = new SqlDataAdapter("dvt_CounterCustomer", Conn);
            Adap = clsConnect.AddStoreParameter(Adap, Id_Stores);
			Adap.Fill(DataTemp);
			
			if(DataTemp.Tables[0].Rows.Count > 0)
			{
				imount = int.Parse(DataTemp.Tables[0].Rows[0]["CounterInc"].ToString());
				// The flag is compared as text because a bit column's value prints as "True" or
				// "False".
				bCounter  = (DataTemp.Tables[0].Rows[0]["Counter"].ToString().Equals("True")?true:false);
			}
			
			//Cap nhat luong truy cap vao store
			
			SqlTemp = new SqlCommand("dvt_UpdateCounterCustomer", Conn);
			SqlTemp.CommandType = CommandType.StoredProcedure;
            clsConnect.SetValueI(SqlTemp, Id_Stores, "Id_Stores", 4);
			SqlTemp.Parameters.Add(new SqlParameter("@CounterInc", SqlDbType.BigInt, 8));
			SqlTemp.Parameters["@CounterInc"].Value = imount+1;
			
			// Each command opens and closes Conn explicitly. ExecuteNonQuery needs it open, and a
			// connection left open would make the next Open throw InvalidOperationException, which
			// the SqlException catch does not handle. Fill opens and closes a closed connection on
			// its own.
			SqlTemp.Connection.Open();
			SqlTemp.ExecuteNonQuery();
			SqlTemp.Connection.Close();
			
			//Cap nhat theo IPAddress
			string sIP = HttpContext.Current.Request.ServerVariables["REMOTE_ADDR"];
			
			Adap = new SqlDataAdapter("dvt_GetCounterKH", Conn);
			Adap.SelectCommand.CommandType = CommandType.StoredProcedure;
			Adap.SelectCommand.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int,4));
			Adap.SelectCommand.Parameters["@Id_Stores"].Value = Id_Stores;
            // Fifteen characters fit a dotted IPv4 address such as 255.255.255.255.
            Adap.SelectCommand.Parameters.Add(new SqlParameter("@IPAccess", SqlDbType.VarChar, 15));
			Adap.SelectCommand.Parameters["@IPAccess"].Value =sIP;
			DataTemp = new DataSet();
			Adap.Fill(DataTemp);
			
			// A returned row means this address has visited the store before, so its CountAccess
			// is raised by one. Otherwise a new row starts at 1 with the current time.
			if(DataTemp.Tables[0].Rows.Count >0 )
			{
				SqlTemp = new SqlCommand("dvt_UpdateCounterKH", Conn);
			    SqlTemp.CommandType = CommandType.StoredProcedure;
			
			    SqlTemp.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int,4));
			    SqlTemp.Parameters["@Id_Stores"].Value = Id_Stores;
			
			    SqlTemp.Parameters.Add(new SqlParameter("@IPAccess", SqlDbType.VarChar,15));
               
			    SqlTemp.Parameters["@IPAccess"].Value = sIP;
			
			    SqlTemp.Parameters.Add(new SqlParameter("@CountAccess", SqlDbType.Int,4));
			    SqlTemp.Parameters["@CountAccess"].Value = int.Parse(DataTemp.Tables[0].Rows[0]["CountAccess"].ToString())+1;
			
			    SqlTemp.Connection.Open();
			    SqlTemp.ExecuteNonQuery();
			    SqlTemp.Connection.Close();
			}
			else
			{
				//Counter access
				
				SqlTemp = new SqlCommand("dvt_InsertCounterKH", Conn);
			    SqlTemp.CommandType = CommandType.StoredProcedure;
			
			    SqlTemp.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int,4));
			    SqlTemp.Parameters["@Id_Stores"].Value = Id_Stores;
			
			    SqlTemp.Parameters.Add(new SqlParameter("@IPAccess", SqlDbType.VarChar,15));
			    SqlTemp.Parameters["@IPAccess"].Value = sIP;
			
			    SqlTemp.Parameters.Add(new SqlParameter("@Counter", SqlDbType.Int,4));
			    SqlTemp.Parameters["@Counter"].Value = 1;
			
			    SqlTemp.Parameters.Add(new SqlParameter("@DateAccess", SqlDbType.DateTime));
			    SqlTemp.Parameters["@DateAccess"].Value = DateTime.Now;
			
			    SqlTemp.Connection.Open();
			    SqlTemp.ExecuteNonQuery();
			    SqlTemp.Connection.Close();
			}
			
			if(bCounter)
				return (imount + 1);
			else
				return (-1);
		}
		catch(SqlException ex)
		{
			return (0);
		}
	}

	//Creat Banner of Store
	public string BuildTopBanner(int ID_Store, SqlConnection Conn)
	{
        // Returns embedded-object markup at a fixed 778x152 when the banner name contains ".swf".
        // Otherwise it returns an image linked to the store's first url. Returns "" when there is
        // no row or the name is "N/A", and a fixed message text if anything throws.
        try
        {
            clsConnectKH3 clsConnect = new clsConnectKH3();
            {
                SqlDataAdapter Adap = new SqlDataAdapter("dvt_LoadBannerTop", Conn);
                Adap = clsConnect.AddStoreIdParameter(Adap, ID_Store);
                DataSet DSTemp = new DataSet();
                Adap.Fill(DSTemp);
                if (DSTemp.Tables[0].Rows.Count > 0)
                {
                    string imgTop = DSTemp.Tables[0].Rows[0]["TopBanner"].ToString();
                    imgTop = imgTop.ToLower();
                    int iIndex = imgTop.LastIndexOf(".swf");
                    // The name was lowercased above, so upper-casing it again matches "N/A" in any
                    // letter case, and the ".swf" search is case-insensitive in effect.
                    if (imgTop.ToUpper() != "N/A")
                    {
                        // iIndex > 0 only needs ".swf" somewhere after the first character, not at
                        // the end, so "a.swf.jpg" also takes this branch.
                        if (iIndex > 0)//file flash
                        {
                            string sImg = "<object classid=\"clsid:D27CDB6E-AE6D-11cf-96B8-444553540000\" codebase=\"http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=7,0,19,0\" width=778 height=152 >";
                            // Files sit under ../store/{Id}/{home}/, where the folder name comes
                            // from the "home" app setting.
                            string LinkPath = "../store/" + DSTemp.Tables[0].Rows[0]["Id"].ToString() + "/" + System.Configuration.ConfigurationManager.AppSettings["home"] + "/" + imgTop;

                            sImg = sImg + "<param name=\"movie\" value=\"" + LinkPath + "\">";
                            sImg = sImg + "<param name=\"quality\" value=\"high\">";
                            sImg = sImg + "<embed src=\"" + LinkPath + "\" quality=\"high\" pluginspage=\"http://www.macromedia.com/go/getflashplayer\" type=\"application/x-shockwave-flash\" width=778 height=152 ></embed>";
                            sImg = sImg + "</object>";
                            return sImg;
                        }
                        //file hinh
                        string sLink = DSTemp.Tables[0].Rows[0]["url"].ToString();
                        char[] cSplit = { ',' };
                        string[] arrayCharValues = sLink.Split(cSplit);
                        // url may hold several comma-separated addresses, and only the first one,
                        // trimmed, is used: "a.com, b.com" links to "a.com".
                        sLink = arrayCharValues[0].Trim();
                        string Host = HttpContext.Current.Request.ServerVariables["HTTP_HOST"];
                        // When that address contains the current host after its first character,
                        // the link is replaced with a fixed site address.
                        if (sLink.LastIndexOf(Host) > 0)
                        {
                            sLink = "http://solredex.vn";
                        }
                        string sImg1 = "<a href='" + sLink + "'><img src='../store/" + DSTemp.Tables[0].Rows[0]["Id"].ToString() + "/" + System.Configuration.ConfigurationManager.AppSettings["home"] + "/" + imgTop + "' /></a>";
                        return sImg1;
                    }
                    return "";
                }
                return "";
            }
        }
        catch (Exception ex)
        {
            return "Hiển thị banner top không hoàn tất.";
        }
	}

	//Creat Menu TOP of Store
	public string BuildTopMenu(int ID_Store,string sL,SqlConnection Conn)
	{
        // The entry matching page code sL is shown bold with no link, and every other entry links
        // to ?L=code. The home, customer-page and intro entries always appear, and contact always
        // comes last. The five middle entries appear only when the matching flag in the first menu
        // row is true.
        clsConnectKH3 clsConnect = new clsConnectKH3();
       
		string sLink = "<ul class=nav-active>";
        sLink += "<li><a href='http://solredex.vn'>Trang chủ solredex</a></li>";

        if (sL != "TrangChu")
        {
            sLink += "<li><a href='?L=TrangChu'>Trang Khách Hàng</a></li>";
        }
        else
            sLink += "<li ><b>Trang Khách Hàng</b></li>";


        if (sL != "GT")
            sLink += "<li><a  href='?L=GT'>Giới thiệu</a></li>";
        else
            sLink += "<li><b>Giới thiệu</b></li>";

        /*Link of Store*/
        try
        {
                //Create Menu
                DataSet DataTemp = new DataSet();
                SqlDataAdapter Adap = new SqlDataAdapter("dvt_LoadMenuTop", Conn);
                Adap = clsConnect.AddStoreIdParameter(Adap, ID_Store);
                DataTemp = new DataSet();
                // The table is named "Table" explicitly so that the lookups below can use that
                // name.
                Adap.Fill(DataTemp, "Table");
                if (DataTemp.Tables["Table"].Rows.Count > 0)
                {
                    // Each flag is cast straight to bool, so a NULL flag throws and the catch
                    // returns an empty menu.
                    if ((bool)DataTemp.Tables["Table"].Rows[0]["SpecialOffer"])//displayspecial
                    {
                        if (sL != "KM")
                        {
                            sLink += "<li><a id='mKM' runat=server href='?L=KM'>Sản phẩm khuyến mãi</a></li>";

                        }
                        else
                            sLink += "<li><b>Sản phẩm khuyến mãi</b></li>";
                    }
                    //displaynews
                    if ((bool)DataTemp.Tables["Table"].Rows[0]["News"])
                    {
                        // Both the news list and a news detail page (ChiTietTT) highlight the news
                        // entry.
                        if (sL != "TT" && sL != "ChiTietTT")
                            sLink += "<li><a id='mTTSK' runat=server href='?L=TT'>Tin tức & Sự kiện</a></li>";
                        else
                            sLink += "<li><b>Tin tức & Sự kiện</b></li>";
                    }
                    //displayagent
                    if ((bool)DataTemp.Tables["Table"].Rows[0]["Agent"])
                    {
                        if (sL != "DL")
                            sLink += "<li><a id='mHTDL' runat=server href='?L=DL'>Hệ thống Đại lý</a></li>";
                        else
                            sLink += "<li><b>Hệ thống Đại lý</b></li>";
                    }
                    //displayService
                    if ((bool)DataTemp.Tables["Table"].Rows[0]["Service"])
                    {
                        if (sL != "DV")
                            sLink += "<li><a id='mDV' runat=server href='?L=DV'>Dịch vụ</a></li>";
                        else
                            sLink += "<li><b>Dịch vụ</b></li>";
                    }
                    //displayrecuitment
                    if ((bool)DataTemp.Tables["Table"].Rows[0]["Recuit"])
                    {
                        if (sL != "RC")
                            sLink += "<li><a id='mRC' runat=server href='?L=RC'>Tuyển Dụng</a></li>";
                        else
                            sLink += "<li><b>Tuyển Dụng</b></li>";
                    }
                }
                /*End create Menu*/
                //contact
                if (sL != "LH")
                    sLink += "<li><a id='mLH' runat=server href='?L=LH'>Liên hệ</a></li>";
                else
                    sLink += "<li><b>Liên hệ</b></li>";
                sLink += "</ul>";
                return sLink;
        }
        catch
        {
            clsConnect.Conn.Close();
            return "";
        }
	}

	/// <summary>
	/// Returns the VietName of the first row, or "" when there is no row or an error occurs.
	/// </summary>
	public string GetSupplierName(int ID_Store, SqlConnection Conn)
	{
		try
		{
			SqlDataAdapter Adap = new SqlDataAdapter("dvt_LoadNameSupplier",Conn);
			Adap.SelectCommand.CommandType = CommandType.StoredProcedure;
			Adap.SelectCommand.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int, 4));
			Adap.SelectCommand.Parameters["@Id_Stores"].Value  = ID_Store;
			DataSet DSTemp = new DataSet();
			Adap.Fill(DSTemp,"Table");
			if (DSTemp.Tables["Table"].Rows.Count > 0)
				return DSTemp.Tables["Table"].Rows[0]["VietName"].ToString();
			return "";
		}
		catch
		{
			Conn.Close();
			return "";
		}
		
	}

	//Size picture
	public string SizePic(string sPath , string sPic)
	{
		// sPath is a file path that is opened to read the pixel size, and sPic is the URL placed
		// in src. Images larger than 180 in either side are scaled to fit 180x180 with the aspect
		// ratio kept, and smaller ones keep their size. Returns "no pic" if the file cannot be
		// loaded.
		string aa = sPath;
		int width = 0,
		height = 0;
		try
		{
			Bitmap bm = new Bitmap(aa,false);
			if(bm.Width > 180 || bm.Height > 180)
			{
				//kt xem chieu rong lon hon hay chieu cao lon hon
				if(bm.Width > bm.Height)//neu chieu rong lon hon chieu cao -> chieu rong bang 180
				{
					width = 180;
					// Landscape 360x240 gives abc = 2, so the result is 180x120, and portrait
					// 240x360 gives width 120 and height 180. The (int) casts truncate, so 200x133
					// gets a height of (int)119.7 = 119.
					double abc = bm.Width/180.0;
					height = (int) (bm.Height/abc);
				}
				else if(bm.Width < bm.Height)//chieu cao lon hon
				{
					height = 180;
					width = (int)(bm.Width/(bm.Height/180.0));
				}
				else
				{
					height = width = 180;
				}
			}
			else
			{
				height = bm.Height;
				width = bm.Width;
			}
			return "<img id=imgTitle src='" + sPic + "' width=" + width + " height=" + height + " class='im-border' />";
			
		}
		catch(Exception ex)
		{
			return "no pic";	
		}
	}

	/// <summary>
	/// Only rows whose imageL is not "N/A" count, and they are numbered img0, img1, ... in order,
	/// so the rows [a.jpg, N/A, b.jpg] give img0 and img1. Only img0 is visible and the rest carry
	/// display:none. With no usable row a single placeholder div img0 is returned, and any
	/// exception returns "".
	/// </summary>
	public string BuildLargeImages(int Id_Supplier,int Index, SqlConnection Conn, string sPath)
	{
		//link hinh
		string link1=sPath.Replace("solredex1", ""); 
		string path = "";
		try
		{
			SqlDataAdapter Adap;
			DataSet DS = new DataSet();
			Adap = new SqlDataAdapter("dvt_LoadLargeImage", Conn);
			Adap.SelectCommand.CommandType = CommandType.StoredProcedure;
			Adap.SelectCommand.Parameters.Add(new SqlParameter("@Id", SqlDbType.Int, 4));
			Adap.SelectCommand.Parameters["@Id"].Value  = Index;       
			Adap.Fill(DS);
			string strImage = "";
			string strImage0 = "";
			int id = -1;
			
			for(int i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
			{
				strImage = DS.Tables[0].Rows[i]["imageL"].ToString().ToUpper();
				if(!strImage.Equals("N/A"))
				{
					id++;
					path = link1+"/store/"+ DS.Tables[0].Rows[i]["Id_Store"].ToString() + "/" + System.Configuration.ConfigurationManager.AppSettings["product"] + "/" + DS.Tables[0].Rows[i]["imageL"].ToString();
					// Two paths are built for each image: a backslash file path that SizePic opens
					// to measure the picture, and a relative ../store URL for the img src.
					path = path.Replace("/","\\"); 
					sPath = path;
					strImage = "../store/" + DS.Tables[0].Rows[i]["Id_Store"].ToString() + "/" + System.Configuration.ConfigurationManager.AppSettings["product"] + "/" + DS.Tables[0].Rows[i]["imageL"].ToString();
					// The first image's link uses onclick with return false so that the href is
					// not followed, while later ones use a javascript: href. Both open the zoom
					// page for Index.
					if(id == 0) //first
					{
						strImage0 = strImage0 + "<div id=img" + id + " class='product-detail-image'>";
						strImage0 += "<table><tr><td width='180px' height='180px' align='center' valign='middle'>";
						strImage0 = strImage0 + "<A onclick=\"viewproduct('Product','store/solredex1/ZoomPic.aspx?iPic=" + Index + "'); return false;\" href='javascript:void(0)'>";
						strImage0 += SizePic(sPath, strImage);
						strImage0 += "</a>";
						strImage0 +="</td></tr></table>";
						strImage0 += "</div>";
					}
					else
					{
						strImage0 = strImage0 + "<div id=img" + id + " class='product-detail-image' style='DISPLAY: none'>";
						strImage0 += "<table><tr><td width='180px' height='180px' align='center' valign='middle'>";
						strImage0 = strImage0 + "<A href=\"javascript:viewproduct('Product','store/solredex1/ZoomPic.aspx?iPic=" + Index + "')\">";
						strImage0 += SizePic(sPath, strImage);
						strImage0 += "</a>";
						strImage0 +="</td></tr></table>";
						strImage0 += "</div>";
					}
				}
			}
			//khong tim thay bit nao trong co so du lieu --> hien hinh no-pic
			if(id == -1)
			{
				strImage = "../store/images/no-pic/np2.gif";
				strImage0 = "<div id=img0 class='product-detail-image'>";

				strImage0 += "<table><tr><td width='180px' height='180px' align='center' valign='middle'>";
				strImage0 += SizePic(sPath, strImage);
				strImage0 += "</td></tr></table>";

				strImage0 += "</div>";
			}
			return strImage0;
		}
		catch
		{
			return "";
		}
	}
	/// <summary>
	/// BuildImageDiv and BuildHiddenImageDiv emit the same div img{i} around an img with src P, and
	/// the hidden variant adds display:none.
	/// </summary>
	public string BuildImageDiv(int i,string P)
	{
		string strHTML = "<div id=img" + i + " > ";
		strHTML = strHTML + "<img id=imgTitle alt='' src='" + P + "'  /></div>";
		return strHTML;
	}
	public string BuildHiddenImageDiv(int i,string P)
	{
		string strHTML = "<div id=img" + i + " style='DISPLAY: none'> ";
		strHTML = strHTML + "<img id=imgTitle alt='' src='" + P + "'  /></div>";
		return strHTML;
	}
	
	//Search
	//Tim kiem VD : ABC And EFG -ASP +12 3456
	public string BuildConditionClause(string[] Temp, string sTitle, int i)
	{
	    // Maps token Temp[i] of a split search string to a fragment for column sTitle. "+" and an
	    // empty token start an OR equality, "-" starts an And inequality and "&" starts an And
	    // equality. A plain term is emitted as it stands.
	    string sWhere = "";
        if (Temp[i].Trim() == "+")
        {
            sWhere = sWhere + " OR " + sTitle + " = ";
        }
        else if (Temp[i].Trim() == "")
        {
            sWhere = sWhere + " OR " + sTitle + " = ";
        }
        else if (Temp[i].Trim() == "-")
        {
            sWhere = sWhere + " And " + sTitle + " <> ";
        }
        else if (Temp[i].Trim() == "&")
        {
            sWhere = sWhere + " And " + sTitle + " = ";
        }
        else
        {
            // Only a term at index 0 or 1 gets its own "sTitle = " prefix. Tokens [ABC, -, ASP]
            // with sTitle Title give "Title = ABC ", " And Title <> " and "ASP ", which join to
            // "Title = ABC  And Title <> ASP ".
            if (i <= 1)//lan dau
                sWhere = sTitle + " = " + Temp[i] + " ";
            else
                sWhere = sWhere + Temp[i] + " ";
        }
        return sWhere;
	}
	//OR phan tu cuoi cung
	public string BuildConditionRemainder(string strText, string[] Temp, string sTitle, int i)
	{
	    // Unless strText ends with a double quote, any text after the last occurrence of Temp[i -
	    // 1] becomes one more OR equality. strText "ABC EFG" with Temp[i - 1] "ABC" gives iPos 0
	    // and returns " OR Title =  EFG ". i must be at least 1.
	    int iPos;
	    string sWhere = "";
	    if (strText.LastIndexOf("\"") + 1 != strText.Length)
	    {
	        iPos = strText.LastIndexOf(Temp[i - 1]);
	        if (strText.Length - (iPos + Temp[i - 1].Length) > 0)
	        {
	            sWhere = " OR " + sTitle + " = ";
	            sWhere = sWhere + strText.Substring(iPos + Temp[i - 1].Length) + " ";
	        }
	    }
        return sWhere;
	}
}
