/*
 * Builds HTML fragments for a store's public pages (product grid, news box, partner logos, top
 * banner, top menu, product image viewer) and records contact messages and visit counts in SQL
 * Server. Each builder takes a store or image id and the caller's SqlConnection, runs a stored
 * procedure through a SqlDataAdapter whose parameters come from clsConnect helpers, and
 * concatenates markup from the returned rows. Failures become sentinel values rather than
 * exceptions: "", "Error", "Nothing", a fixed banner message, or the code 0. Large-image markup
 * and the two div helpers share the img{n} id pattern, and SizePic fits pictures into a 180-pixel
 * box.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Net.Mail;
using System.Web;
using System.Configuration;
using System.Drawing;

/// <summary>
/// Holds no fields, so every method builds its own helpers and data objects and one instance can
/// serve any number of calls.
/// </summary>
public class StorePageBuilder
{
  
    public StorePageBuilder() {}
    
    private static string LinkUrl(string url)
    {
        Uri u;
        if (Uri.TryCreate(url, UriKind.Absolute, out u) && u.Scheme != Uri.UriSchemeHttp && u.Scheme != Uri.UriSchemeHttps)
            return "#";
        return HttpUtility.HtmlAttributeEncode(url);
    }
    
    /// <summary>
    /// Inserts one contact message and reports the outcome as a code: 2 after the insert, 1 when sM
    /// is longer than 1500 characters (checked before the connection opens, so nothing is written),
    /// 0 on a SqlException, which is also traced. Other exception types, such as
    /// NullReferenceException from a null sC, sF or sM, reach the caller.
    /// </summary>
    public int SaveContact(int Id_Stores, string sN, string sA, string sT, 
            string sC, string sF, string sM, SqlConnection Conn)
    {
        clsConnect c = new clsConnect();
        string strSql;
        SqlCommand objComm;
        DataSet ds = new DataSet();
        
        // The VALUES list pairs with the column list by position, so a new column needs its
        // parameter at the same place in both lists.
        strSql = "INSERT INTO TblContact (Id_Store, Name, Address, Tel, Cellphone, Fax, Message) VALUES(";
				strSql += "@Id_Store, @Name, @Address,@Tel ,@Cellphone ,@Fax ,@Message)";
        try{
            objComm = new SqlCommand(strSql, Conn);
            
            objComm = c.SetValueI(objComm, Id_Stores, "Id_Store", 4);
            objComm = c.SetValueN(objComm, sN, "Name", 70);
            objComm = c.SetValueN(objComm, sA, "Address", 70);
            objComm = c.SetValueN(objComm, sT, "Tel", 50);
            
            // An empty cellphone or fax is stored as "N/A", so this path never writes an empty
            // string to those columns.
            if (sC.Length > 0)
                objComm = c.SetValueN(objComm, sC, "Cellphone", 50);
            else objComm = c.SetValueN(objComm, "N/A", "Cellphone", 50);
            
            if (sF.Length > 0)
                objComm = c.SetValueN(objComm, sF, "Fax", 50);
            else objComm = c.SetValueN(objComm, "N/A", "Fax", 50);
            
            // Length counts UTF-16 characters: exactly 1500 is accepted, 1501 returns 1.
            if (sM.Length <= 1500)
				objComm = c.SetValueNT(objComm, "Message", sM);            
            else return 1;
            
            // objComm.Connection is Conn, so Conn must be closed on entry; if it is already open,
            // Open throws InvalidOperationException, which the SqlException handler does not
            // catch.
            objComm.Connection.Open();
            objComm.ExecuteNonQuery();
            objComm.Connection.Close();
            
            return 2;
        }
        catch (SqlException ex) {
            System.Diagnostics.Trace.TraceError(ex.ToString());
            Conn.Close();
            return 0;
		}		
    }
    
    /// <summary>
    /// Records one visit in two counters and returns the store's new total when the store shows its
    /// counter. The store count from dvt_CounterCustomer is written back incremented; then the
    /// count for the request's REMOTE_ADDR is incremented if a row exists, or created at 1.
    /// Example: CounterInc 41 with Counter true writes 42 and returns 42; with Counter false it
    /// still writes 42 but returns -1. A SqlException returns 0, and steps already executed stay
    /// written.
    /// </summary>
    public int UpdateVisitCounter(int Id_Stores, SqlConnection Conn) //Counter Customer
    {            
        clsConnect c = new clsConnect();
		SqlCommand objComm;        
		SqlDataAdapter da;
        DataSet ds = new DataSet();
        
        int intCounterInc = 0;
        bool bCounter = false;
        try{
			//First section. Counter of the store.
			da = new SqlDataAdapter("dvt_CounterCustomer", Conn);        
			da = c.AddStoreParameter(da, Id_Stores);            
			da.Fill(ds);
			// With no counter row, intCounterInc stays 0 and bCounter false, so the update below
			// writes 1 and the method ends by returning -1.
			if(ds.Tables[0].Rows.Count > 0) {
				// The stored count is parsed as an int, so a value above int.MaxValue makes
				// int.Parse throw OverflowException, which the SqlException handler does not
				// catch.
				intCounterInc = int.Parse(ds.Tables[0].Rows[0]["CounterInc"].ToString());                
				// A bit column read into a DataRow is a Boolean whose text is "True"; DBNull gives
				// an empty string and therefore false.
				bCounter = (ds.Tables[0].Rows[0]["Counter"].ToString().Equals("True")?true:false);                   
			}
			
			objComm = new SqlCommand("dvt_UpdateCounterCustomer", Conn);
			objComm.CommandType = CommandType.StoredProcedure;
			c.SetValueI(objComm, Id_Stores, "Id_Stores", 4);                                 
			objComm.Parameters.Add(new SqlParameter("@CounterInc", SqlDbType.BigInt,8));									
			objComm.Parameters["@CounterInc"].Value = intCounterInc + 1;                                    
			
			// Fill opens and closes a closed connection by itself, but ExecuteNonQuery needs it
			// open, so each command brackets itself with Open and Close and Conn is closed again
			// before the next Fill.
			objComm.Connection.Open();
		    objComm.ExecuteNonQuery();                          
		    objComm.Connection.Close();
		    //Second section. Counter of Customer.
		    string strIPAccess = HttpContext.Current.Request.ServerVariables["REMOTE_ADDR"];	    		    	
			da = new SqlDataAdapter("dvt_GetCounterKH", Conn);
			da.SelectCommand.CommandType = CommandType.StoredProcedure;
			da.SelectCommand.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int, 4));
			da.SelectCommand.Parameters["@Id_Stores"].Value = Id_Stores;   
			da.SelectCommand.Parameters.Add(new SqlParameter("@IPAccess", SqlDbType.VarChar, 15));
			da.SelectCommand.Parameters["@IPAccess"].Value = strIPAccess;
			ds = new DataSet();
			da.Fill(ds);	    
		   	// A row means this address has visited the store before; otherwise a first row is
		   	// inserted with Counter 1 and the server's local time.
		   	if( ds.Tables[0].Rows.Count > 0) {		   		
			   	objComm = new SqlCommand("dvt_UpdateCounterKH", Conn);
			   	objComm.CommandType = CommandType.StoredProcedure;
			   	objComm.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int, 4));
			   	objComm.Parameters["@Id_Stores"].Value = Id_Stores;		   		
			   	objComm.Parameters.Add(new SqlParameter("@IPAccess", SqlDbType.VarChar, 15));
			   	objComm.Parameters["@IPAccess"].Value = strIPAccess;
			   	objComm.Parameters.Add(new SqlParameter("@CountAccess", SqlDbType.Int, 4));
			   	objComm.Parameters["@CountAccess"].Value = int.Parse(ds.Tables[0].Rows[0]["CountAccess"].ToString()) + 1;				
				
				objComm.Connection.Open();
            	objComm.ExecuteNonQuery();
            	objComm.Connection.Close();
            }
            else	{		   		
		   		objComm = new SqlCommand("dvt_InsertCounterKH", Conn);
		   		objComm.CommandType = CommandType.StoredProcedure;
		   		objComm.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int, 4));
			   	objComm.Parameters["@Id_Stores"].Value = Id_Stores;		   		
			   	objComm.Parameters.Add(new SqlParameter("@IPAccess", SqlDbType.VarChar, 15));
			   	objComm.Parameters["@IPAccess"].Value = strIPAccess;
			   	objComm.Parameters.Add(new SqlParameter("@Counter", SqlDbType.Int, 4));
			   	objComm.Parameters["@Counter"].Value = 1;				
			   	objComm.Parameters.Add(new SqlParameter("@DateAccess", SqlDbType.DateTime));
			   	objComm.Parameters["@DateAccess"].Value = DateTime.Now;
            	
            	objComm.Connection.Open();
            	objComm.ExecuteNonQuery();
            	objComm.Connection.Close();
            }            
                         
            
			if (bCounter == true)
				return (intCounterInc+1);			
			else return -1;
		}
		catch (System.Data.SqlClient.SqlException)
		{
			return 0;
		}		
    }
    
    /// <summary>
    /// Renders every dvt_LoadSanPham row as a grid item: a tooltip link with the name cut by
    /// splitString(…, 14), a 98x98 image linked to L=ChiTietSP with idGlobal and id, and a price
    /// line. Returns "" when the store has no products and "Error" when any step throws, including
    /// a price that fails to parse.
    /// </summary>
    public string BuildProductList(int Id_Stores, SqlConnection Conn) //show product
    {        
        clsConnect c = new clsConnect();
        
        try
        {
            DataSet ds = new DataSet();
            SqlDataAdapter da = new SqlDataAdapter ("dvt_LoadSanPham", Conn);
            da = c.AddStoreIdParameter(da, Id_Stores); 
            da.Fill(ds);
           
            if(ds.Tables[0].Rows.Count > 0)
            {
            	int i;
				
				string sPrice,sPriceC,strshow;
				
				strshow = "";        
		        strshow = "<div class=product-title1><div class='product-title'><a>Sản phẩm</a></div></div><div class='product-cont'>";		            
		        
		        clsFind objFind = new clsFind();
		        TextTruncator objChuoi = new TextTruncator();
		        
		        for(i=0;i<=ds.Tables[0].Rows.Count-1;i++)
		        {		        		        	
		        	strshow += "<div class='product-item'>";		            					
					// The name is HTML-encoded and then JavaScript-string-encoded because it sits
					// inside the single-quoted Tip(...) argument of a double-quoted attribute.
					strshow += "<a onmouseover=\"Tip('" + HttpUtility.JavaScriptStringEncode(HttpUtility.HtmlEncode(ds.Tables[0].Rows[i]["Name"].ToString())) + "')\""
								+ " href='?L=ChiTietSP&DMSP=" + ds.Tables[0].Rows[i]["idGlobal"].ToString() + "&DSSP=" + ds.Tables[0].Rows[i]["id"].ToString() + "'>";					
					strshow += HttpUtility.HtmlEncode(objChuoi.splitString(ds.Tables[0].Rows[i]["Name"].ToString(), 14));						
					strshow += "</a><br />";
					
				    string strpic1 = objFind.ProductImagePath(ds,i);
				    
					strshow += "<a href='?L=ChiTietSP&DMSP=" + ds.Tables[0].Rows[i]["idGlobal"].ToString() + "&DSSP=" + ds.Tables[0].Rows[i]["id"].ToString() + "'>";
					strshow += "<img alt='' src='" + HttpUtility.HtmlAttributeEncode(strpic1) + "' class='im-border' width=98 height=98 /></a><br />";				

				    sPrice = c.SetPrice (ds.Tables[0].Rows[i]["NewPrice"],ds.Tables[0].Rows[i]["UnitPrice"].ToString()); 				    
				    
				    // The price text loses "$" and has commas turned into dots for display; the
				    // check then removes all dots to read a plain number. Example: "1,250,000"
				    // displays as "1.250.000" and tests as 1250000, so it is shown. A value of 0.1
				    // or less writes no price lines at all, while an empty price writes two
				    // non-breaking-space placeholders instead.
				    if (sPrice.Length > 0)
				    {
					  	sPrice = sPrice.Replace("$","");
						sPrice = sPrice.Replace(",",".");
											
					  	if(double.Parse(sPrice.Replace(".","")) > 0.1)
					  	{
					  		strshow += "<a><b>Giá tham khảo</b></a><br/>";
					  		strshow += "<a class='organre'>"+HttpUtility.HtmlEncode(sPrice)+" "+ HttpUtility.HtmlEncode(ds.Tables[0].Rows[i]["UnitPrice"].ToString()) + "</a> ";					  		
						}
				    }
				    else
				    {
				    	strshow += "<a><b>&nbsp;</b></a><br/>";
				    	strshow += "<a class='organre'>&nbsp;</a> ";
				    }

					strshow += "</div>";
		        }
		        strshow += "</div>";		        		        
		        return strshow;		        
            }
            else { return ""; }
		}
        catch { c.Conn.Close(); return "Error"; }
    }
        
    /// <summary>
    /// Renders a news box: the first dvt_LoadNews row as a featured item with a 53x38 image (path
    /// filtered on /TinTucSuKien/), title and short content, followed by up to five more titles.
    /// sType "wmv" widens the box from 224 to 270 pixels. Returns "Nothing" when the store has no
    /// news and "" on any exception.
    /// </summary>
    public string BuildNewsBox(int Id_Stores, SqlConnection Conn, string sType) //News
    {            
        clsConnect c = new clsConnect();
        
        try
        {
            SqlDataAdapter da = new SqlDataAdapter ("dvt_LoadNews", Conn);
            da = c.AddStoreParameter (da, Id_Stores);
            
            DataSet ds = new DataSet();  
            
            // Filling into the name "Table" makes Tables[0] and Tables["Table"] the same table, so
            // both forms below read the same rows.
            da.Fill(ds, "Table");
            if(ds.Tables[0].Rows.Count > 0)
			{		
				string strShow;
				strShow = "<div class='news-title'><a>TIN TỨC</a></div>";
				if (sType == "wmv")
					strShow = strShow + "<div class='box-cont1' style='width:270px;'>";
				else strShow = strShow + "<div class='box-cont1' style='width:224px;'>";
				strShow = strShow + "<p>"; 
							
				int j;
				clsFind objFind = new clsFind();
				 
			    string strpic1 = objFind.NewEventImagePathWithFilter(ds, 0, @"/TinTucSuKien/");    
			    strShow = strShow + "<a href=?L=ChiTietTT&DMTT=@&DSTT=" + ds.Tables["Table"].Rows[0]["id"].ToString(); 
			    strShow = strShow + "><img alt='' src='" + @strpic1 + "' hspace=5 align=left class='im-border' width=53 height=38 /></a>";
			    strShow = strShow + "<a href=?L=ChiTietTT&DMTT=@&DSTT=" + ds.Tables["Table"].Rows[0]["id"].ToString() 
			    + " class='organre'><b >" + HttpUtility.HtmlEncode(ds.Tables["Table"].Rows[0]["Title"].ToString()) + "</b></a><br />";				
			    strShow = strShow + "<a>" + HttpUtility.HtmlEncode(ds.Tables["Table"].Rows[0]["ShortContent"].ToString()) + "</a>";						    		    
			    
			    strShow = strShow + "</p>";			    			    
			    strShow = strShow +	"<div class='link-more' >";
			    
				// j is the index of the last listed row. Example: 10 rows gives 9, capped to 5, so
				// rows 1 to 5 are listed; 3 rows gives j = 2; a single row gives j = 0 and an
				// empty list.
				if( ds.Tables["Table"].Rows.Count - 1 > 5) j = 5;
			    else j = ds.Tables["Table"].Rows.Count - 1;
			    
			    strShow = strShow + "<ul>";
				for(int i=1; i<= j; i++)
				{                    				    
				    strShow = strShow + "<li><a href=?L=ChiTietTT&DMTT=@&DSTT=" + ds.Tables["Table"].Rows[i]["id"].ToString() + ">" +  HttpUtility.HtmlEncode(ds.Tables["Table"].Rows[i]["Title"].ToString()) + "</a></li><br />";
				}
				strShow = strShow + "</ul>";
				
				strShow = strShow + "</div>";				    
				strShow = strShow + "</div>";
				return strShow;
			}		
			else return "Nothing";          
		}
		catch { c.Conn.Close(); return ""; } 
    }       
        
    /// <summary>
    /// Renders one logo link per dvt_LoadPartner row, opening in a new window; the Url column
    /// passes through LinkUrl. Returns "" when there are no partners and "Error" on any exception.
    /// </summary>
    public string BuildPartnerLogos(int ID_Store, SqlConnection Conn) // Partner Show
    {  
		clsConnect c = new clsConnect();
        
		try
		{
			DataSet ds = new DataSet();
			SqlDataAdapter da = new SqlDataAdapter ("dvt_LoadPartner", Conn);
			 da = c.AddStoreIdParameter(da, ID_Store); 
			da.Fill(ds); 
    		 		 		
    		if (ds.Tables[0].Rows.Count > 0)
    		{    			
				string strPic1;				
				string strshow;    			
    			strshow = "";        
		        strshow = "<div class='product-title'><a>Đối tác</a></div><div class='product-cont'>";	
    			clsFind f = new clsFind();
    			
			    for (int i = 0; i <= ds.Tables[0].Rows.Count-1; i ++)
			    {
			    	strPic1 = f.HomeImagePath(ds,i);			    	
			    	strshow += "<a href='" + LinkUrl(ds.Tables[0].Rows[i]["Url"].ToString()) + "' target=_blank>";
			    	strshow += "<img alt='' src='" + HttpUtility.HtmlAttributeEncode(@strPic1) + "' hspace=5 vspace=10 width=130 height=60 class='im-border' /></a>";			    	
			    }
			    strshow += "</div>";
			    return strshow;
			}
			else {return "";}
		}
        catch { c.Conn.Close(); return "Error"; }
	}
	
    /// <summary>
    /// Renders the top banner from the TopBanner column: "N/A" in any case gives "", a name
    /// containing ".swf" gives a 778x152 Flash object, and anything else an image linked to the
    /// store's first listed URL. Files are addressed as ../store/{Id}/{AppSettings home}/{file}.
    /// Any exception, including a missing HttpContext, returns a fixed message string instead of
    /// markup.
    /// </summary>
    public string BuildTopBanner(int ID_Store, SqlConnection Conn) // Banner Top
    {
		try
		{  
			clsConnect c = new clsConnect();
			SqlDataAdapter da = new SqlDataAdapter("dvt_LoadBannerTop", Conn);
			da = c.AddStoreIdParameter(da, ID_Store);   
			DataSet ds = new DataSet();
			da.Fill(ds);
		    if (ds.Tables[0].Rows.Count > 0)
			{			
				string showbanner = ds.Tables[0].Rows[0]["TopBanner"].ToString();
				// The name is lowercased before it goes into the path, so the banner URL carries a
				// lowercase file name whatever case the column holds.
				showbanner = showbanner.ToLower();                    
				int len;
				len = showbanner.LastIndexOf(".swf");
				
				if(showbanner.ToUpper() != "N/A")
				{
					// LastIndexOf(".swf") > 0 finds ".swf" anywhere after the first character, not
					// only at the end: "promo.swf.jpg" takes the Flash branch, while a name
					// starting with ".swf" does not.
					if(len > 0) 
					{                    					
						string strshow="<object classid=\"clsid:D27CDB6E-AE6D-11cf-96B8-444553540000\" codebase=\"http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=7,0,19,0\" width=778 height=152 >";
						string path = HttpUtility.HtmlAttributeEncode("../store/" + ds.Tables[0].Rows[0]["Id"].ToString()+ @"/" + ConfigurationManager.AppSettings["home"] + @"/" + showbanner);
	                		strshow += "<param name=\"movie\" value=\"" + path + "\">";
						    strshow += "<param name=\"quality\" value=\"high\">";
						    strshow += "<embed src=\"" + path + "\" quality=\"high\" pluginspage=\"http://www.macromedia.com/go/getflashplayer\" type=\"application/x-shockwave-flash\" width=778 height=152 ></embed>";				    
						    strshow += "</object>";
                                             
						return strshow;
					}
					else
					{						
						string strAdress = ds.Tables[0].Rows[0]["url"].ToString();
	                    string[] strArray = strAdress.Split(new Char[] {','});
						strAdress =  strArray[0].Trim();
						string strAddressName = HttpContext.Current.Request.ServerVariables["HTTP_HOST"];
						if(strAdress.LastIndexOf(strAddressName) > 0)
						{
							strAdress = "http://store-portal.example";
						}                                     					
						return "<a href='"+LinkUrl(strAdress)+"'><img src='"+HttpUtility.HtmlAttributeEncode("../store/"+ds.Tables[0].Rows[0]["Id"].ToString()+ @"/" + ConfigurationManager.AppSettings["home"] + @"/" + showbanner) +"' /></a><br>";						    
					}
				}
				else {return "";}
			}
			else {return "";}			  			
		}
		catch { return "Hiển thị banner top không hoàn tất."; }
	}  
        
    /// <summary>
    /// Builds the top menu for page code sL: the item whose code equals sL is bold text, every
    /// other item a ?L= link. The portal home, TrangChu, GT and LH items always appear; the KM, TT,
    /// DL, DV and RC items appear only when the SpecialOffer, News, Agent, Service or Recuit column
    /// of the first dvt_LoadMenuTop row is true, and TT is also bold on ChiTietTT. Any exception
    /// returns "", discarding the fixed items too.
    /// </summary>
    public string BuildTopMenu(int ID_Store, string sL, SqlConnection Conn) // Menu_Top
    {             
        clsConnect c = new clsConnect(); 
        string strMenu = "<ul class=nav-active>";
        strMenu = strMenu + "<li><a href='http://store-portal.example'>Trang chủ solredex</a></li>";
        DataSet ds;
		SqlDataAdapter da;    
		if (sL != "TrangChu")
		{					        	
			strMenu = strMenu + "<li><a href='?L=TrangChu'>Trang Khách Hàng</a></li>";			 
		}
		else
		{	    	    
			strMenu = strMenu + "<li ><b>Trang Khách Hàng</b></li>";
			
	    }					
	    
	    if (sL != "GT")
	    {				
			strMenu = strMenu + "<li><a  href='?L=GT'>Giới thiệu</a></li>";					
		}
		else
		{											
			strMenu = strMenu + "<li><b>Giới thiệu</b></li>";					
	    }
	    
		try
		{       
			ds = new DataSet();
			da = new SqlDataAdapter("dvt_LoadMenuTop", Conn);
			da = c.AddStoreIdParameter(da, ID_Store);
			ds = new DataSet();

			da.Fill(ds, "Table");
			// With no row, no optional item is added, but the LH item still closes the list.
			if(ds.Tables["Table"].Rows.Count > 0)
			{																	
				// Each flag is unboxed with a (bool) cast, so a DBNull in any of these columns
				// throws InvalidCastException and the whole menu comes back as "".
				if ((bool)ds.Tables["Table"].Rows[0]["SpecialOffer"] == true)
				{
					if (sL != "KM")
					{
						strMenu = strMenu +  "<li><a id='mKM' runat=server href='?L=KM'>Sản phẩm khuyến mãi</a></li>";																					
					}	
					else	
					{					
						
						strMenu = strMenu +  "<li><b>Sản phẩm khuyến mãi</b></li>";
						
					}
				}
				
				if ((bool)ds.Tables["Table"].Rows[0]["News"] == true)
				{        			
					if (sL != "TT" && sL != "ChiTietTT")
					{										
						strMenu = strMenu +  "<li><a id='mTTSK' runat=server href='?L=TT'>Tin tức & Sự kiện</a></li>";					
					}
					else
					{									
						strMenu = strMenu +  "<li><b>Tin tức & Sự kiện</b></li>"; 					
				    }
				}
				
		    				
				if ((bool)ds.Tables["Table"].Rows[0]["Agent"] == true)
				{
					if (sL != "DL")
					{							
						strMenu = strMenu +  "<li><a id='mHTDL' runat=server href='?L=DL'>Hệ thống Đại lý</a></li>";					
					}
					else
					{											
						
						strMenu = strMenu + "<li><b>Hệ thống Đại lý</b></li>";						
				    }
                }
                
				if ((bool)ds.Tables["Table"].Rows[0]["Service"] == true)
				{
					if (sL != "DV")
					{					
						strMenu = strMenu +  "<li><a id='mDV' runat=server href='?L=DV'>Dịch vụ</a></li>";	   										
					}
					else
					{				
						
						strMenu = strMenu +  "<li><b>Dịch vụ</b></li>";	   					
				    }
				}
				
				if ((bool)ds.Tables["Table"].Rows[0]["Recuit"] == true)
				{
					if (sL != "RC")
					{
						strMenu = strMenu +  "<li><a id='mRC' runat=server href='?L=RC'>Tuyển Dụng</a></li>";										
					}
					else
					{					
						
						strMenu = strMenu +   "<li><b>Tuyển Dụng</b></li>";	     					
                    }
				}	
					
			}       	    				
			if (sL != "LH")
			{					       	    
				strMenu = strMenu +  "<li><a id='mLH' runat=server href='?L=LH'>Liên hệ</a></li>";				
		    }				
			else
			{			        	    
				strMenu = strMenu +  "<li><b>Liên hệ</b></li>";				
		    }		    
		    strMenu = strMenu +  "</ul>";
		    return strMenu;
		}
		catch { c.Conn.Close(); return "";}
    }  
	    
	/// <summary>
	/// Returns VietName from the first dvt_LoadNameSupplier row for the store, or "" when there is
	/// no row or the query fails.
	/// </summary>
	public string GetSupplierName (int ID_Store, SqlConnection Conn) //Menu_Showroom
    {        
        try
        {
            SqlDataAdapter da = new SqlDataAdapter ("dvt_LoadNameSupplier",Conn);
			da.SelectCommand.CommandType = System.Data.CommandType.StoredProcedure;
			da.SelectCommand.Parameters.Add(new System.Data.SqlClient.SqlParameter("@Id_Stores", System.Data.SqlDbType.Int, 4));
			da.SelectCommand.Parameters["@Id_Stores"].Value = ID_Store;
			DataSet ds = new DataSet();
	        da.Fill(ds, "Table");
	        if(ds.Tables["Table"].Rows.Count > 0) return ds.Tables["Table"].Rows[0]["VietName"].ToString();
	        return "";
		}
        catch { Conn.Close(); return ""; }
    }
    
	/// <summary>
	/// Returns an img tag for sPic sized to fit a 180x180 box, reading the real size from the file
	/// at sPath. A larger picture is scaled so its longer side is 180 and the other side is divided
	/// by the same ratio and truncated; a smaller one keeps its size. Examples: 360x240 gives
	/// 180x120; 200x400 gives 90x180 (400/180 ≈ 2.22, 200/2.22 = 90); 100x80 stays 100x80. A file
	/// that cannot be opened as a bitmap falls back to 180x180.
	/// </summary>
	public string SizePic(string sPath,string sPic)
    {
        string sPath1 = sPath;
        int w = 0;
        int h = 0;
        string abc = "0";
        
        try
        {
        	abc = "1";
            System.Drawing.Bitmap x = new System.Drawing.Bitmap(sPath1, false);
            abc = "2";
            if(x.Width > 180 || x.Height > 180)  
            {
                abc = "3"; 
                if(x.Width > x.Height) 
                {               			                
					w = 180;			
					double s = (double)x.Width / (double)180;					
					double h1 = x.Height / s;		
					h = (int)h1;      			        
                }
                else
                {
                	if(x.Width < x.Height) 
                	{                		
						h = 180;
						double s = (double)x.Height / 180;					
						double w1 = x.Width / s;						
						w = (int)w1;						
                	}
                	else //Height == Width
                	{
                		h = w = 180;
                	}
                }
            }                                                		                    
    		else 
    		{
    			h = x.Height;
    			w = x.Width; 
    		}
    		x.Dispose();
    		return "<img id=imgTitle src='"+sPic+"' width="+w+" height="+h+" class='im-border' />";
        }
        catch(System.Exception)
        {
        	return "<img id=imgTitle src='"+sPic+"' width=180 height=180 class='im-border' />";
        }            	
    }
	    
    /// <summary>
    /// Builds the large-picture viewer for Index from dvt_LoadLargeImage. Rows whose imageL is
    /// "N/A" in any case are skipped; each remaining picture becomes a div with id img0, img1, … in
    /// order, only the first visible, each sized by SizePic from its file and linked to the zoom
    /// page for Index. With no picture left, a single img0 div shows the no-picture image. Any
    /// exception returns "".
    /// </summary>
    public string BuildLargeImages(int Id_Supplier, int Index, SqlConnection Conn, string sPath) //View Picture 1 (show ProductA3)
    {      
        SqlDataAdapter da;
        DataSet ds = new DataSet();            
        // The disk root is sPath without "solredex1"; each file path appends
        // /store/{Id_Store}/{AppSettings product}/{imageL} and then turns forward slashes into
        // backslashes for the file system.
        string sPath1 = sPath.Replace("solredex1","");
        string strshow="";
        
        try
        {	           
	        da = new SqlDataAdapter("dvt_LoadLargeImage", Conn);
			da.SelectCommand.CommandType = System.Data.CommandType.StoredProcedure;
			da.SelectCommand.Parameters.Add(new System.Data.SqlClient.SqlParameter("@Id", System.Data.SqlDbType.Int, 4));
			da.SelectCommand.Parameters["@Id"].Value = Index;
			
			da.Fill(ds);
			
			int i;
			string strP;
			string sPath2 = "";
			int nPic = -1;
			for(i=0;i<=ds.Tables[0].Rows.Count-1;i++)
			{			    
                strP = ds.Tables[0].Rows[i]["imageL"].ToString().ToUpper();				

			    if(!strP.Equals("N/A")) //Not "N/A"
			    {
			    	nPic++;
				    //Gan duong dan de kiem tra!
				    sPath2 = sPath1 +@"/store/"+ ds.Tables[0].Rows[i]["Id_Store"].ToString() + @"/" + ConfigurationManager.AppSettings["product"] + @"/" + ds.Tables[0].Rows[i]["imageL"].ToString();
					sPath2 = sPath2.Replace("/", "\\");						
					
					sPath = sPath2;
				    //Gan duong dan de hien thi!
				    strP = "../store/"+ ds.Tables[0].Rows[i]["Id_Store"].ToString() + @"/" + ConfigurationManager.AppSettings["product"] + @"/" + ds.Tables[0].Rows[i]["imageL"].ToString();
				    					    						                   
			        if(nPic == 0)
			        {						    
				        strshow += "<div id=img"+nPic+" class='product-detail-image'>";
										
						    strshow += "<table><tr><td width='180px' height='180px' align='center' valign='middle'>";
						    strshow += "<A onclick=\"viewproduct('Product','store/solredex1/ZoomPic.aspx?iPic="+Index+"'); return false;\" href='javascript:void(0)'>";						    						            
							strshow += SizePic(sPath,strP);
							strshow += "</a>";	
							strshow += "</td></tr></table>";			    
				            				    
				        strshow += "</div>"; 			           
			        }                   
			        else
			        { 					    
				        strshow += "<div id=img"+nPic+" class='product-detail-image' style='DISPLAY: none'>"; 					    							    					    				
					    strshow += "<table><tr><td width='180px' height='180px' align='center' valign='middle'>";
					    strshow += "<A href=\"javascript:viewproduct('Product','store/solredex1/ZoomPic.aspx?iPic="+Index+"')\">";
					    strshow += SizePic(sPath,strP);
					    strshow += "</a>";
					    strshow += "</td></tr></table>";
				    				    
						strshow += "</div>";						                        
			        }  
			    }                         
			}
			
			// No row replaced sPath in this case, so SizePic measures the caller's original path
			// and, if that is not an image, falls back to 180x180.
			if(nPic == -1) // Check Not "N/A"
			{			    
			    strP = "../store/images/no-pic/np2.gif";				    
			    strshow = "<div id=img0 class='product-detail-image'>";
			    strshow += "<table><tr><td width='180px' height='180px' align='center' valign='middle'>";			            				    
				strshow += SizePic(sPath,strP);
				strshow += "</td></tr></table>";	
				strshow += "</div>";
			}
			return strshow;
		}	            								        
		catch { return ""; }
	}
	
    /// <summary>
    /// Wraps the cells that clsFind.BuildImageCells produces for the dvt_LoadSmallImage rows of
    /// Index in a one-row table; returns "" when there are no rows or on any exception, dropping
    /// the table opening already built.
    /// </summary>
    public string BuildSmallImages(int Id_Supplier, int Index, SqlConnection Conn) //View Picture 2 (show ProductA3)
    {        
        SqlDataAdapter da;
        DataSet ds = new DataSet();            
        string strshow = "";
        
        try
        {            	
			clsConnect c = new clsConnect();
			strshow = "<TABLE cellSpacing=0 cellPadding=0 border=0><TBODY><TR>";
			da = new SqlDataAdapter("dvt_LoadSmallImage", Conn);
			da = c.AddIdParameter(da, Index);
        	ds = new DataSet();
			da.Fill(ds);
		    
		    if(!(ds.Tables[0].Rows.Count > 0)) {return "";}		    
		    clsFind f = new clsFind();
		    strshow += f.BuildImageCells(ds, Id_Supplier);
			strshow += "</TR></TBODY></TABLE>";
			return strshow;
		}
		catch { return ""; }
	}

    /// <summary>
    /// Wraps P in a visible div with id img{i}, numbered like BuildLargeImages; BuildHiddenImageDiv
    /// gives the same markup hidden with display:none.
    /// </summary>
    public string BuildImageDiv(int i, string P) //show picture
    {        
		string strP = "<div id=img" + i + " > ";
			strP = strP + "<img id=imgTitle alt='' src='" + P + "'  /></div>";
		return strP;
    }
    
    public string BuildHiddenImageDiv(int i, string P) //hide picture
    {        
		string strP = "<div id=img" + i + " style='DISPLAY: none'> ";
		    strP = strP + "<img id=imgTitle alt='' src='" + P + "'  /></div>";
		return strP;
	}
		
    /// <summary>
    /// Turns token Temp[i] into part of an equality condition on column sTitle. "+" or a blank
    /// token opens an OR term, "-" an And-not-equal term and "&amp;" an And term, each ending in "
    /// = " or " &lt;&gt; " for the next token to complete; any other token is a value, written as
    /// "sTitle = value " when i is 0 or 1 and as "value " otherwise. Example with Color: i=1 "red",
    /// i=2 "+", i=3 "blue" join to "Color = red  OR Color = blue ".
    /// </summary>
    public string BuildConditionClause(string[] Temp, string sTitle, int i) //Command Name
    {
        string strselect = "";
        if(Temp[i].Trim() == "+") 
        {
            strselect = strselect + " OR " + sTitle + " = ";
        }        
        else if(Temp[i].Trim() == "") 
        {
            strselect = strselect + " OR " + sTitle + " = ";
        }
        else if(Temp[i].Trim() == "-") 
        {
            strselect = strselect + " And " + sTitle + " <> ";
        }
        else if(Temp[i].Trim() == "&") 
        {
            strselect = strselect + " And " + sTitle + " = ";
        }
        else
        {
            if(i <= 1) strselect = sTitle + " = " + Temp[i] + " ";
            else strselect = strselect + Temp[i] + " ";
        }
        return strselect;
    }
    
    /// <summary>
    /// Adds an OR term for text after the last token. When strText does not end with a double
    /// quote, everything after the last occurrence of Temp[i-1] becomes " OR sTitle = rest ".
    /// Example: "red blue green" with Temp[i-1] "blue" gives j = 4, rest " green", result " OR
    /// Color =  green ". i must be at least 1; with nothing after the token the result is "".
    /// </summary>
    public string BuildConditionRemainder(string strText, string[] Temp, string sTitle, int i) //Command Name
    {
        int j;
        string strSql = "";
        
        if(strText.LastIndexOf("\"") + 1 != strText.Length)
        {
            j = strText.LastIndexOf(Temp[i-1]);
            if(strText.Length - (j + Temp[i-1].Length) > 0)
            {
                strSql = " OR " + sTitle + " = ";                        
                strSql = strSql + strText.Substring(j + Temp[i-1].Length) + " ";
            }
        }
        return strSql;
    }	
	
	/// <summary>
	/// Same banner logic as BuildTopBanner at 595x143, with the image also given an explicit width
	/// and height.
	/// </summary>
	public string BT_silver(int ID_Store, SqlConnection Conn) // Banner Top
    {
		try
		{  
			clsConnect c = new clsConnect();
			SqlDataAdapter da = new SqlDataAdapter("dvt_LoadBannerTop", Conn);
			da = c.AddStoreIdParameter(da, ID_Store);   
			DataSet ds = new DataSet();
			da.Fill(ds);
		    if (ds.Tables[0].Rows.Count > 0)
			{			
				string showbanner = ds.Tables[0].Rows[0]["TopBanner"].ToString();
				showbanner = showbanner.ToLower();                    
				int len;
				len = showbanner.LastIndexOf(".swf");
				
				if(showbanner.ToUpper() != "N/A")
				{
					if(len > 0) 
					{                    					
						string strshow="<object classid=\"clsid:D27CDB6E-AE6D-11cf-96B8-444553540000\" codebase=\"http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=7,0,19,0\" width=595 height=143 >";
						string path = HttpUtility.HtmlAttributeEncode("../store/" + ds.Tables[0].Rows[0]["Id"].ToString()+ @"/" + ConfigurationManager.AppSettings["home"] + @"/" + showbanner);
	                		strshow += "<param name=\"movie\" value=\"" + path + "\">";
						    strshow += "<param name=\"quality\" value=\"high\">";
						    strshow += "<embed src=\"" + path + "\" quality=\"high\" pluginspage=\"http://www.macromedia.com/go/getflashplayer\" type=\"application/x-shockwave-flash\" width=595 height=143 ></embed>";				    
						    strshow += "</object>";
                                             
						return strshow;
					}
					else
					{						
						string strAdress = ds.Tables[0].Rows[0]["url"].ToString();
	                    string[] strArray = strAdress.Split(new Char[] {','});
						strAdress =  strArray[0].Trim();
						string strAddressName = HttpContext.Current.Request.ServerVariables["HTTP_HOST"];
						if(strAdress.LastIndexOf(strAddressName) > 0)
						{
							strAdress = "http://store-portal.example";
						}                                     					
						return "<a href='"+LinkUrl(strAdress)+"'><img src='"+HttpUtility.HtmlAttributeEncode("../store/"+ds.Tables[0].Rows[0]["Id"].ToString()+ @"/" + ConfigurationManager.AppSettings["home"] + @"/" + showbanner) +"' width=595 height=143 /></a><br>";						    
					}
				}
				else {return "";}
			}
			else {return "";}			  			
		}
		catch { return "Hiển thị banner top không hoàn tất."; }
	}      
}
