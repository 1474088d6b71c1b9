/*
 * Helpers for a multi-store ASP.NET site that read per-store layout labels from an XML file, query
 * SQL Server through stored procedures or the Connector class, and build HTML fragments as
 * strings: menus, pagers, product and news cards, and image or media tags. The methods are static
 * and mostly independent. The shared pieces are the parameter helpers, which prepare commands
 * before they run; SizePic, used by BuildLargeImages; and splitString, SetPrice and
 * LoadSmallImage, used by the SP card builders. Many methods catch exceptions and return "", null,
 * 0, -1 or "error", so callers must test for those values. Methods that read HttpContext.Current
 * work only while a request is being served.
 */
using System;
using System.Configuration;
using System.Data;
using System.Data.SqlClient;
using System.Web;
using System.IO;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;


/// <summary>
/// Static HTML and data helpers with no instance state; the only shared state is the thread-static
/// label fields below, which GetDataXML fills. Because those fields are per thread and not per
/// request, a pooled thread can still hold labels from an earlier request until GetDataXML
/// overwrites them.
/// </summary>
public class FnKH3
{
	// One set per thread, so that a request does not read the labels that GetDataXML sets for another
	// store's request at the same time.
	[ThreadStatic] public static string sTrangchu;
	[ThreadStatic] public static string sGioithieu;
	[ThreadStatic] public static string sDichVu;
	[ThreadStatic] public static string sTintuc;
	[ThreadStatic] public static string sKhuyenmai;
	[ThreadStatic] public static string sDaily;
	[ThreadStatic] public static string sLienHe;

	#region GetDataXML
	/// <summary>
	/// SanPhamNoiBat and ThanhVien both equal 6, so a comparison against one of them also matches
	/// the other.
	/// </summary>
	public const int SanPhamNoiBat = 6;
		public const int DichVu = 1;
		public const int KhuyenMai = 2;
		public const int DaiLy = 3;
		public const int GiaiPhapKyThuat = 4;
		public const int HuongDanKyThuat = 5;
		public const int ThanhVien = 6;

		/// <summary>
		/// Reads "&lt;Index&gt;/layout.xml" under the current request's folder, finds the "layout"
		/// row whose id equals Index, and copies its text columns into the thread-static label
		/// fields. If the file is absent, no row matches, or any step throws, it returns without
		/// touching the fields, so they keep whatever they held before. For example, Index 12 reads
		/// ".../12/layout.xml" and the filter id='12'.
		/// </summary>
		public static void GetDataXML(int Index)
	{
		try
		{
            
			DataSet ds = new DataSet();
			string path = HttpContext.Current.Server.MapPath(".") + @"/" + Index + @"/layout.xml";
			if (File.Exists(path))
				ds.ReadXml(path);
			else return;
			// If the XML has no "layout" element, dt is null and the Select below throws; the
			// catch at the end absorbs that.
			DataTable dt = ds.Tables["layout"];
			// The id column is compared as a quoted string literal. An Index of 5 gives the filter
			// expression "id='5'", and only the first matching row is read.
			DataRow[] dr = dt.Select("id='" + Index + "'");
			if (dr.GetLength(0) > 0)
			{
				sTrangchu = GetTextXML(dr, "trangchu");
				sGioithieu = GetTextXML(dr, "gioithieu");
				sDichVu = GetTextXML(dr, "dichvu");
				// sTintuc is filled from the "hethongdaily" column.
				sTintuc = GetTextXML(dr, "hethongdaily");
				sKhuyenmai = GetTextXML(dr, "khuyenmai");
				sDaily = GetTextXML(dr, "daily");
				sLienHe = GetTextXML(dr, "lienhe");
			}
		}
		catch (Exception) { }
	}
	/// <summary>
	/// Returns column str of the first row as text. A missing column or an empty row array throws
	/// and yields "", and a DBNull cell also converts to "".
	/// </summary>
	public static string GetTextXML(DataRow[] dr, string str)
	{
		try
		{
			return dr[0][str].ToString();
		}
		catch (Exception) { return ""; }
	}
	/// <summary>
	/// Converts column str of the first row to an int. A missing column, empty text or non-numeric
	/// text all yield 0, so a stored 0 cannot be told apart from a failure.
	/// </summary>
	public static int GetNumXML(DataRow[] dr, string str)
	{
		try
		{
			return Convert.ToInt32(dr[0][str].ToString());
		}
		catch (Exception) { return 0; }
	}
	#endregion GetDataXML

	#region Banner
	/// <summary>
	/// Runs SQL through Connector.getDataDS and splits column sName of the first row on '_'. It
	/// returns null when there are no rows or when anything throws, including an unknown column.
	/// </summary>
	public static string[] Banner(string SQL, string sName)
	{
		string[] result = null;
		DataSet ds;
		
		try
		{
			ds = new Connector().getDataDS(SQL, null, false);
			if (ds.Tables[0].Rows.Count > 0)
			{
				string re = ds.Tables[0].Rows[0][sName].ToString();				
				// Split always returns at least one element, so result[0] exists in both branches
				// below.
				result = re.Split('_');
				// Three parts is the width_height_file form. For "w300_200_top.swf" the result is
				// ["300","200","w300_200_top.swf"].
				if (result.Length == 3)
				{
					int i;
					bool pr = int.TryParse(result[0], out i);
					if (!pr)
					{
						// Drops the first character when the part is not an integer, so "w300"
						// becomes "300". An empty first part, as in "_200_x", makes Substring
						// throw, and the method returns null.
						result[0] = result[0].Substring(1, (result[0].Length - 1));
					}
					// The third element is replaced by the whole unsplit value, so the caller gets
					// both numbers plus the full original string.
					result[2] = ds.Tables[0].Rows[0][sName].ToString();
				}
				else
				{
					// For any other part count the first element becomes the whole value, and the
					// remaining split parts stay as they are. For example, "a_b" becomes
					// ["a_b","b"].
					result[0] = ds.Tables[0].Rows[0][sName].ToString();
				}
				return result;
			}
			else return null;
		}
		catch (Exception)
		{
			return null;
		}
	}
	#endregion Banner

	#region GetNameHost
	public static string GetNameHost()
	{
		string _Url = HttpContext.Current.Request.ServerVariables["HTTP_HOST"];
		_Url = _Url.ToLower();
		_Url = _Url.Replace("www.", "");
		if (_Url.IndexOf(".") > 0)
		{
			// The int.Parse of the index's own text yields that same index, so the cut stops just
			// before the first dot.
			return _Url.Substring(0, int.Parse(_Url.IndexOf(".").ToString()));
		}
		return "";
	}

	public static string GetPathHost()
	{
		string _Url = HttpContext.Current.Request.Headers.Get("Referer") ?? HttpContext.Current.Request.Url.AbsoluteUri;
		if (_Url.LastIndexOf("?") >= 0) _Url = _Url.Substring(0, _Url.LastIndexOf("?"));
		return _Url;
	}
	#endregion GetNameHost

	#region AlertMsg
	public static string AlertMsg(string str)
	{
		// str goes inside single quotes unchanged, so for the script to parse it must contain no
		// unescaped apostrophe or line break.
		return "<script>" + "alert('" + str + "')" + "</script>";
	}

	#endregion

	#region CheckNumQ
	/// <summary>
	/// Returns the parsed int, or -1 for null, empty, non-numeric or out-of-range text. A genuine
	/// "-1" input is therefore indistinguishable from failure. int.Parse accepts surrounding
	/// spaces, so " 12 " gives 12.
	/// </summary>
	public static int CheckNumQ(string str)
	{
		try
		{
			if (str != null && str != "")
			{
				int number = int.Parse(str);

				return number;
			}
			else
			{
				return -1;
			}
		}
		catch { return -1; }
	}
	#endregion CheckNumQ

	#region  CheckTextQ
	/// <summary>
	/// True for any non-null, non-empty string, including one made only of spaces. Nothing inside
	/// the try can throw.
	/// </summary>
	public static bool CheckTextQ(string str)
	{
		try
		{

			if (str != null && str != "")
			{
				return true;
			}
			else
			{
				return false;
			}
		}
		catch { return false; }
	}




	#endregion CheckTextQ



	#region BuildLargeImages
	public static string BuildLargeImages(int Id_Supplier, int Index, SqlConnection Conn, string sPath)
	{
		SqlDataAdapter Cmd;
		DataSet DS = new DataSet();
		// Removing "solredex1" from the passed path gives the URL prefix used for every image.
		// sPath itself is then reused as each image's physical file path.
		string sPath1 = sPath.Replace("solredex1", "");
		string sPicL = "";
		int i;
		string sL;
		string sPic;
		try
		{
			Cmd = new SqlDataAdapter("dvt_LoadLargeImage", Conn);
			Cmd.SelectCommand.CommandType = CommandType.StoredProcedure;
			Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id", SqlDbType.Int, 4));
			Cmd.SelectCommand.Parameters["@Id"].Value = Index;
			Cmd.Fill(DS);
			sL = "";
			// ip counts only kept images, so ids stay consecutive when "N/A" rows are skipped. For
			// rows [N/A, a.jpg, b.jpg], img0 is visible and img1 is hidden.
			int ip = -1;
			for (i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
			{
				sPic = DS.Tables[0].Rows[i]["imageL"].ToString().ToUpper();
				if (!sPic.Equals("N/A"))
				{
					ip++;
					sPicL = sPath1 + DS.Tables[0].Rows[i]["imageL"].ToString();
					// Builds the disk path from the request's folder plus the URL with '/' turned
					// into '\'. For example, "12/sanpham/a.jpg" becomes
					// "<folder>\12\sanpham\a.jpg", which SizePic opens to read the real size.
					sPath = HttpContext.Current.Server.MapPath(".") + "\\" + sPicL.Replace("/", "\\");
					sPic = sPicL;
					if (ip == 0)
					{
						sL = sL + "<div id=img" + ip + " class='product-detail-image'>";
						sL = sL + "<table><tr><td width='180px' height='180px' align='center' valign='middle'>";
						// Only the visible first image opens ZoomPic.aspx in a new window with the
						// raw imageL value.
						sL = sL + "<A target=_blank href='ZoomPic.aspx?pic=" + DS.Tables[0].Rows[i]["imageL"].ToString() + "'>";
						sL = sL + SizePic(sPath, sPic);
						sL = sL + "</a>";
						sL = sL + "</td></tr></table>";
						sL = sL + "</div>";
					}
					else
					{
						sL = sL + "<div id=img" + ip + " class='product-detail-image' style='DISPLAY: none'>";
						sL = sL + "<table><tr><td width='180px' height='180px' align='center' valign='middle'>";
						// Hidden images call the page's viewproduct script with iPic set to the
						// product Index rather than to the file name.
						sL = sL + "<A href=\"javascript:viewproduct('Product','ZoomPic.aspx?iPic=" + Index + "')\">";
						sL = sL + SizePic(sPath, sPic);
						sL = sL + "</a>";
						sL = sL + "</td></tr></table>";
						sL = sL + "</div>";
					}
				}
			}

			return sL;

		}
		catch
		{
			return "";
		}
	}
	#endregion BuildLargeImages
	#region SizePic
	/// <summary>
	/// Opens the file at sPath to read its pixel size and returns an img tag for the URL sPic that
	/// fits within 180x180 while keeping the aspect ratio. If the file cannot be opened as an
	/// image, it returns a fixed 180x180 tag instead.
	/// </summary>
	public static string SizePic(string sPath, string sPic)
	{
		string sP = sPath;
		int sW = 0, sH = 0;
		try
		{
			System.Drawing.Bitmap oBitmap = new System.Drawing.Bitmap(sP, false);
			if (oBitmap.Width > 180 || oBitmap.Height > 180)
			{
				if (oBitmap.Width > oBitmap.Height)
				{
					sW = 180;
					double W1 = (double)oBitmap.Width / 180;
					// The divisor is the scale factor, and the cast truncates. For example,
					// 360x240 gives W1 = 2 and 180x120, while 500x333 gives W1 ≈ 2.778 and a
					// height of 119.
					sH = (int)((double)oBitmap.Height / W1);
				}
				else if (oBitmap.Width < oBitmap.Height)
				{
					sH = 180;
					double H1 = (double)oBitmap.Height / 180;
					// A portrait image scales by height, so 240x360 gives 120x180. Square images
					// over 180 take the branch below and become 180x180.
					sW = (int)((double)oBitmap.Width / H1);
				}
				else
					sW = sH = 180;
			}
			else
			{
				// Images already within 180x180 keep their own size and are not enlarged.
				sH = oBitmap.Height;
				sW = oBitmap.Width;
			}
			oBitmap.Dispose();
			return "<img id=imgTitle src='" + sPic + "' width=" + sW + " height=" + sH + " class='im-border' />";
		}
		catch (Exception)
		{
			return "<img id=imgTitle src='" + sPic + "' width=180 height=180 class='im-border' />";
		}
	}
	#endregion
	#region BuildNewsDetail
	public static string BuildNewsDetail(DataSet DS)
	{
		string tmp = "";
		// Detail is emitted as raw HTML. An empty table throws here, and nothing in this method
		// catches it.
		tmp += DS.Tables[0].Rows[0]["Detail"].ToString();
		tmp += "<div class='padding'></div>";
		return tmp;
	}
	#endregion BuildNewsDetail

	#region NewEventImagePathWithFilter
	/// <summary>
	/// Builds "&lt;id_Store&gt;/&lt;newevent setting&gt;/&lt;Image&gt;" for row i. It returns ""
	/// when Image is "N/A" in any case, empty, or DBNull. A missing appSettings key adds nothing,
	/// which leaves a double slash in the path.
	/// </summary>
	public static string NewEventImagePathWithFilter(DataSet DS, int i, string sF)
	{
		if (DS.Tables[0].Rows[i]["Image"].ToString().ToUpper() != "N/A" && DS.Tables[0].Rows[i]["Image"].ToString().ToUpper() != "")
		{
			return DS.Tables[0].Rows[i]["id_Store"].ToString() + "/" + ConfigurationManager.AppSettings["newevent"] + "/" + DS.Tables[0].Rows[i]["Image"].ToString();
		}
		else return "";
	}
	#endregion NewEventImagePathWithFilter



	#region BuildRelatedNews   Tin bai o trang chinh
	/// <summary>
	/// Lists every row as a news link except the one whose Id equals index, marking the article
	/// already shown. The (int) cast requires an Int32 Id, so DBNull or another numeric type throws
	/// to the caller.
	/// </summary>
	public static string BuildRelatedNews(DataSet DS, int Id_Stores, int index)
	{
		string tmp = "<div class=box-float-left >";
		tmp += @"<span><b>Các tin đáng chú ý khác</b></span>";
		tmp += @"<ul style='padding:0 0 0 10px'>";
		for (int i = 0; i <= DS.Tables[0].Rows.Count - 1; i++)
		{
			if ((int)DS.Tables[0].Rows[i]["Id"] != index)
				tmp += "<li><a href='?L=ChiTietTT&DMTT=@&DSTT=" + DS.Tables[0].Rows[i]["id"].ToString() + "'>" + DS.Tables[0].Rows[i]["name"].ToString() + "</a> <a class='date-update'>(" + DS.Tables[0].Rows[i]["PostTime"] + ")</a></li>";
		}
		tmp += "</ul>";
		tmp += "</div>";
		return tmp;
	}
	#endregion BuildRelatedNews
	#region LienHe

	/// <summary>
	/// Inserts one contact message. It returns 1 when the message is too long (nothing is written),
	/// 2 after a successful insert, and 0 on a SqlException. Any other exception propagates, for
	/// example a null sC, sF or sM, or an Open call on a Conn that is already open.
	/// </summary>
	public static int SaveContact(int Id_Stores, string sN, string sA, string sT, string sC, string sF, string sM, string sMail, SqlConnection Conn)
	{
		string SQL = "INSERT INTO TblContact (Id_Store, Name, Address, Tel, Cellphone, Fax, Message,Datecreate,Mail) VALUES(@Id_Store, @Name, @Address,@Tel ,@Cellphone ,@Fax ,@Message,@Datecreate,@Mail)";
		try
		{
			SqlCommand Cmd = new SqlCommand(SQL, Conn);
			Cmd = SetValueI(Cmd, Id_Stores, "Id_Store", 4);
			// Each NVarChar size caps how much of that value is sent to the server.
			Cmd = SetValueN(Cmd, sN, "Name", 70);
			Cmd = SetValueN(Cmd, sA, "Address", 70);
			Cmd = SetValueN(Cmd, sT, "Tel", 50);
			// An empty cellphone or fax is stored as the text "N/A" instead of an empty string.
			if (sC.Length > 0)
				Cmd = SetValueN(Cmd, sC, "Cellphone", 50);
			else Cmd = SetValueN(Cmd, "N/A", "Cellphone", 50);
			if (sF.Length > 0)
				Cmd = SetValueN(Cmd, sF, "Fax", 50);
			else
				Cmd = SetValueN(Cmd, "N/A", "Fax", 50);
			// The limit applies to the raw text, before CRLF becomes "<br>". For example, 1500
			// characters containing 10 line breaks are stored as 1520.
			if (sM.Length > 1500)
			{
				return 1;
			}
			else Cmd = SetValueNT(Cmd, "Message", sM);

			Cmd.Parameters.Add(new SqlParameter("@Datecreate", SqlDbType.NVarChar, 50));
			// The parameter is declared NVarChar but receives a DateTime, so the provider decides
			// the text form of the stored date.
			Cmd.Parameters["@Datecreate"].Value = DateTime.Now;
			Cmd.Parameters.Add(new SqlParameter("@Mail", SqlDbType.NVarChar, 50));
			Cmd.Parameters["@Mail"].Value = sMail;
			Cmd.Connection.Open();
			Cmd.ExecuteNonQuery();
			Cmd.Connection.Close();
			return 2;
		}
		catch (SqlException exSQL)
		{
			System.Diagnostics.Trace.TraceError(exSQL.ToString());
			// Closes the shared connection so a failed insert does not leave it open for the
			// caller.
			Conn.Close();
			return 0;
		}
	}
	#endregion LienHe	
	#region AddStoreParameter
	public static SqlDataAdapter AddStoreParameter(SqlDataAdapter Cmd, int Id_Stores)
	{
		Cmd.SelectCommand.CommandType = CommandType.StoredProcedure;
		Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int, 4));
		Cmd.SelectCommand.Parameters["@Id_Stores"].Value = Id_Stores;

		return Cmd;
	}
	#endregion AddStoreParameter
	#region SetValueI
	/// <summary>
	/// Adds an Int parameter named "@" + sText, so sText must match the placeholder without its
	/// '@'. It returns the same command for chaining.
	/// </summary>
	public static SqlCommand SetValueI(SqlCommand Cmd, int Id_Stores, string sText, int iNum)
	{
		Cmd.Parameters.Add(new SqlParameter("@" + sText, SqlDbType.Int, iNum));
		Cmd.Parameters["@" + sText].Value = Id_Stores;

		return Cmd;
	}
	#endregion SetValueI
	#region SetValueN
	/// <summary>
	/// Adds an NVarChar parameter with maximum length iNum. A null value is not sent as SQL NULL;
	/// the command then fails as if the parameter had not been supplied.
	/// </summary>
	public static SqlCommand SetValueN(SqlCommand Cmd, string Id_Stores, string sText, int iNum)
	{
		Cmd.Parameters.Add(new SqlParameter("@" + sText, SqlDbType.NVarChar, iNum));
		Cmd.Parameters["@" + sText].Value = Id_Stores;
		return Cmd;
	}
	#endregion SetValueN
	#region SetValueNT
	/// <summary>
	/// Stores sMessage as NText with each CRLF pair turned into "&lt;br&gt;". A lone "\n" is left
	/// as it is.
	/// </summary>
	public static SqlCommand SetValueNT(SqlCommand Cmd, string sText, string sMessage)
	{
		Cmd.Parameters.Add(new SqlParameter("@" + sText, SqlDbType.NText));
		Cmd.Parameters["@" + sText].Value = sMessage.Replace("\r\n", "<br>");
		return Cmd;
	}
	#endregion SetValueNT
	#region SetPrice
	/// <summary>
	/// Formats a price for display. VND uses digit grouping only, so 1500000 gives "1,500,000"
	/// under a US culture and 0 gives "". Other units use the culture's currency format with the £
	/// and $ signs removed and a trailing ".00" dropped, so 25 gives "25" and 25.5 gives "25.50".
	/// </summary>
	public static string SetPrice(object sPrice, string sUnitPrice)
	{
		string str;
		if (sUnitPrice == "VND")
			str = String.Format("{0:###,###,###}", sPrice);
		else
		{
			str = String.Format("{0:C}", sPrice);
			str = str.Replace("£", "");
			str = str.Replace("$", "");
			// The length check keeps Substring in range; only an exact ".00" ending is cut.
			if (str.Length > 3)
				if (str.Substring(str.Length - 3, 3) == ".00")
					str = str.Substring(0, str.Length - 3);
		}
		return str;
	}
	#endregion


	#region DisplayRecord2

	/// <summary>
	/// Renders news rows nStart through nEnd inclusive. nEnd must be below Rows.Count, or the
	/// indexer throws to the caller. When nStart &gt; nEnd it returns "".
	/// </summary>
	public static string DisplayRecord2(int nStart, int nEnd, DataTable DT, int Id_store)
	{
		string display = "";
		string sPic;
		for (int i = nStart; i <= nEnd; i++)
		{
			if (DT.Rows[i]["Image"].ToString().ToUpper() != "N/A" && DT.Rows[i]["Image"].ToString() != "")
			{
				// Thumbnails come from the fixed "TinTucSuKien" folder of the store, and no
				// picture is shown when Image is "N/A" or empty.
				sPic = Id_store.ToString() + "/TinTucSuKien/" + DT.Rows[i]["Image"].ToString();
			}
			else sPic = "";
			display += "<div class='box-float-left'><a href='?L=ChiTietTT&DMTT=@&DSTT=" + DT.Rows[i]["id"].ToString() + "'>";
			if (sPic != "")
				display += "<img src='" + sPic + "' width=98 height=98 border=0 align='left' class='border-item' /></a>";


			display += "<a href='?L=ChiTietTT&DMTT=@&DSTT=" + DT.Rows[i]["id"].ToString() + "'><b>" + DT.Rows[i]["name"].ToString() + " </b><br/></a>";
			display += "<a class='date-update'>Cập nhật ngày : " + DT.Rows[i]["DatePost"].ToString() + "</a><br/>";
			display += "<span>" + DT.Rows[i]["Shortdetail"].ToString() + "<br><span class='link-organre'><a href='?L=ChiTietTT&DMTT=@&DSTT=" + DT.Rows[i]["id"].ToString() + "'>xem chi tiết</a></span><br/></span></div>";
			display += "<div class='padding'></div>";
		}
		return display;
	}
	#endregion DisplayRecord2


	#region  LoadTitle
	/// <summary>
	/// Builds a category title from the DMSP query value as "parent :: child", for example "Phones
	/// :: Cases", or just the child when there is no parent row. A non-numeric DMSP returns ""
	/// before any query, and query errors propagate.
	/// </summary>
	public static string LoadTitle()
	{
		string sG = HttpContext.Current.Request["DMSP"];
		int iG;
		if (!int.TryParse(sG, out iG))
			return "";
		string Title = "";
		// iG is an int, so only its digits are joined into the SQL text. The subquery finds the
		// parent through the child's id_parents.
		string SQL = "select * from tblglobal where id=( select id_parents from tblglobal where id=" + iG + ")";
		DataSet DS = new Connector().getDataDS(SQL, null, false);
		if (DS.Tables[0].Rows.Count > 0)
		{
			Title = DS.Tables[0].Rows[0]["catetitle"].ToString();
		}
		SQL = "select * from tblglobal where id=" + iG;
		DS = new Connector().getDataDS(SQL, null, false);
		if (DS.Tables[0].Rows.Count > 0)
		{
			if (Title != "")
			{
				Title = Title + " :: " + DS.Tables[0].Rows[0]["catetitle"].ToString();
			}
			else
			{
				Title += DS.Tables[0].Rows[0]["catetitle"].ToString();
			}
			return Title;
		}
		return "";
	}
	#endregion LoadTitle

	#region  LoadTitleTT
	/// <summary>
	/// Takes DSTT when it is non-empty, otherwise DMTT, and looks that id up in tblglobalnew. It
	/// returns "" when the value is not a number or no row matches, and the literal text "error"
	/// when a query throws.
	/// </summary>
	public static string LoadTitleTT()
	{
		try
		{
			string sG = "";
			if (CheckTextQ(HttpContext.Current.Request["DSTT"]))
			{
				sG = HttpContext.Current.Request["DSTT"];
			}
			else
			{
				sG = HttpContext.Current.Request["DMTT"];
			}
			int iG;
			if (!int.TryParse(sG, out iG))
				return "";
			string Title = "";
			string SQL = "select * from tblglobalnew where id=" + iG;
			DataSet DS = new Connector().getDataDS(SQL, null, false);
			if (DS.Tables[0].Rows.Count > 0)
			{
				Title = "Tin tức :: " + DS.Tables[0].Rows[0]["catetitle"].ToString();
				return Title;
			}
			return "";
		}
		catch (Exception)
		{
			return "error";
		}
	}

	#endregion LoadTitleTT

	#region AddIdParameter
	public static SqlDataAdapter AddIdParameter(SqlDataAdapter Cmd, int Index)
	{
		Cmd.SelectCommand.CommandType = CommandType.StoredProcedure;
		Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id", SqlDbType.Int, 4));
		Cmd.SelectCommand.Parameters["@Id"].Value = Index;

		return Cmd;
	}
	#endregion AddIdParameter
	#region AddStoreIdParameter
	public static SqlDataAdapter AddStoreIdParameter(SqlDataAdapter Cmd, int ID_Store)
	{
		Cmd.SelectCommand.CommandType = CommandType.StoredProcedure;
		Cmd.SelectCommand.Parameters.Add(new SqlParameter("@Id_Stores", SqlDbType.Int, 4));
		Cmd.SelectCommand.Parameters["@Id_Stores"].Value = ID_Store;

		return Cmd;
	}
	#endregion AddStoreIdParameter
	#region MT10S___
	/// <summary>
	/// Builds the site's top menu. Fixed items come first, then the optional sections enabled by
	/// flags in the first row of dvt_LoadMenuTop for the store, then contact. sL is the current
	/// page key, and the matching item is rendered bold with no link. If any step throws, including
	/// a DBNull flag failing the bool cast, the whole menu is "".
	/// </summary>
	public static string BuildTopMenu(int ID_Store, string sL, SqlConnection Conn)
	{
		string sMenu = "<ul class=nav-active>";
		sMenu += "<li><a href='http://portal.example'>Trang chủ chính</a></li>";
		if (sL != "TrangChu")
			sMenu += "<li><a href='?L=TrangChu'>Trang Khách Hàng</a></li>";
		else
			sMenu += "<li ><b>Trang Khách Hàng</b></li>";
		if (sL != "GT")
			sMenu += "<li><a  href='?L=GT'>Giới thiệu</a></li>";
		else
			sMenu += "<li><b>Giới thiệu</b></li>";

		try
		{
			DataSet DS = new DataSet();
			SqlDataAdapter Cmd = new SqlDataAdapter("dvt_LoadMenuTop", Conn);
			Cmd = AddStoreIdParameter(Cmd, ID_Store);
			DS = new DataSet();
			// The result table is named "Table" here and read back by that name below.
			Cmd.Fill(DS, "Table");
			if (DS.Tables["Table"].Rows.Count > 0)
			{
				if ((bool)DS.Tables["Table"].Rows[0]["SpecialOffer"])
				{
					if (sL != "KM")
						sMenu += "<li><a id='mKM' runat=server href='?L=KM'>Sản phẩm khuyến mãi</a></li>";
					else
						sMenu += "<li><b>Sản phẩm khuyến mãi</b></li>";
				}
				if ((bool)DS.Tables["Table"].Rows[0]["News"])
				{
					// The news item counts as current on both the list page "TT" and the detail
					// page "ChiTietTT".
					if (sL != "TT" && sL != "ChiTietTT")
						sMenu += "<li><a id='mTTSK' runat=server href='?L=TT'>Tin tức & Sự kiện</a></li>";
					else
						sMenu += "<li><b>Tin tức & Sự kiện</b></li>";
				}
				if ((bool)DS.Tables["Table"].Rows[0]["Agent"])
				{
					if (sL != "DL")
						sMenu += "<li><a id='mHTDL' runat=server href='?L=DL'>Hệ thống Đại lý</a></li>";
					else
						sMenu += "<li><b>Hệ thống Đại lý</b></li>";
				}
				if ((bool)DS.Tables["Table"].Rows[0]["Service"])
				{
					if (sL != "DV")
						sMenu += "<li><a id='mDV' runat=server href='?L=DV'>Dịch vụ</a></li>";
					else
						sMenu += "<li><b>Dịch vụ</b></li>";
				}
				if ((bool)DS.Tables["Table"].Rows[0]["Recuit"])
				{
					if (sL != "RC")
						sMenu += "<li><a id='mRC' runat=server href='?L=RC'>Tuyển Dụng</a></li>";
					else
						sMenu += "<li><b>Tuyển Dụng</b></li>";
				}
			}
			//Menu
			if (sL != "LH")
				sMenu += "<li><a id='mLH' runat=server href='?L=LH'>Liên hệ</a></li>";
			else
				sMenu += "<li><b>Liên hệ</b></li>";
			sMenu += "</ul>";
			return sMenu;

		}
		catch
		{
			return "";
		}
	}
	#endregion BuildTopMenu
	#region splitString

	/// <summary>
	/// Shortens text of number or more characters at the last space between positions 1 and number,
	/// keeps that space, and appends "...". For example, "the quick brown fox" with number 10 finds
	/// the space at 9 and gives "the quick ...". With no space it cuts at number characters.
	/// </summary>
	public static string splitString(string str, int number)
	{
		string output = str;
		int lastSpaceIndex;
		//  nếu chuỗi dài hơn n ký tự
		if (str.Length >= number)
		{
			int index = str.Length - 1;
			int difference = index - (number);
			// The count equals number, so the backward search runs from index number down to index
			// 1 and never checks index 0.
			lastSpaceIndex = str.LastIndexOf(" ", number, index - difference);
			output = str.Substring(0, lastSpaceIndex >= 0 ? lastSpaceIndex + 1 : number);
			output += "...";
		}
		return output;
	}

	#endregion splitString
	#region ProductImagePath    Hình ảnh slideshow
	/// <summary>
	/// Builds "../store/&lt;Id_Store&gt;/&lt;product setting&gt;/&lt;Image&gt;". An "N/A" image, in
	/// any case, gets the placeholder picture instead, while an empty Image yields a path ending in
	/// '/'.
	/// </summary>
	public static string ProductImagePath(DataSet DS, int i)
	{
		if (DS.Tables[0].Rows[i]["Image"].ToString().ToUpper() != "N/A")
		{
			return "../store/" + DS.Tables[0].Rows[i]["Id_Store"].ToString() + "/" + ConfigurationManager.AppSettings["product"] + "/" + DS.Tables[0].Rows[i]["Image"].ToString();
		}
		else
			return @"store/images/no-pic/np3.gif";
	}

	#endregion ProductImagePath

	#region BuildPager    Số trang dùng cho 1 bảng

	/// <summary>
	/// Renders a previous arrow when nPage &gt; 1, page links 1..nPageEnd with the current page as
	/// bold "[n]", and a next arrow when nPage &lt; nPageCount. For example, nPage 2 with 3 pages
	/// gives prev, 1, [2], 3, next.
	/// </summary>
	public static string BuildPager(string L, int nPage, string Id_Stores, string StyleFind, string Script_Name, int NumPage, short MODE_RESULTS, int nPageCount, int nPageEnd)
	{
		int k;
		string sLp = "";
		if (nPage > 1)
			sLp = sLp + "<A HREF=?L=" + L + "&ST=" + StyleFind + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage - 1) + "><img src='images/first.gif' border=0 style='vertical-align:bottom' /></A> ";
		for (k = 1; k <= nPageEnd; k++)
			if (k == nPage) sLp = sLp + "<b>[" + k + "]</b> ";
			else sLp = sLp + "<A HREF=?L=Search&ST=" + StyleFind + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + k + ">" + k + "</A> ";
		if (nPage < nPageCount)
			sLp = sLp + "<A HREF=?L=Search&ST=" + StyleFind + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage + 1) + "><img src='images/last.gif' border=0 style='vertical-align:bottom' /></A> ";
		return sLp;
	}
	#endregion BuildPager
	#region Sự kiện

	/// <summary>
	/// obj must be an HtmlControl, or the cast throws. The attribute is written on the control's
	/// tag when it renders.
	/// </summary>
	public static void AddHtmlAttribute(object obj, string S1, string S2)
	{
		((HtmlControl)obj).Attributes.Add(S1, S2);
	}
	#endregion
	#region AddStoreProductParameters
	public static SqlDataAdapter AddStoreProductParameters(SqlDataAdapter Cmd, int Id_Stores, int Id_Global)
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
	#endregion AddStoreProductParameters
	#region BuildPagerSimple    Trang cho 1 bảng

	/// <summary>
	/// Renders the same pager as BuildPager, with links that carry only L, Mode and Page. At the
	/// first or last page a grey "&lt;&lt;" or "&gt;&gt;" text replaces the arrow, so nPage 1 of 1
	/// shows "&lt;&lt; [1] &gt;&gt;".
	/// </summary>
	public static string BuildPagerSimple(string L, int nPage, string Id_Stores, string Script_Name, short MODE_RESULTS, int nPageCount, int nPageEnd)
	{
		int k;
		string sLp = "";
		if (nPage > 1)
		{
			sLp = "<A HREF=?L=" + L + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage - 1) + "><img src='images/first.gif' border=0 style='vertical-align:bottom' /></A> ";
		}
		else
		{
			sLp = "<font color=#CCCCCC><<</font> ";
		}

		for (k = 1; k <= nPageEnd; k++)
			if (k == nPage) sLp = sLp + "<b>[" + k + "]</b> ";
			else sLp = sLp + "<A HREF=?L=" + L + "&Mode=" + MODE_RESULTS + "&Page=" + k + ">" + k + "</A> ";
		if (nPage < nPageCount)
			sLp = sLp + "<A HREF=?L=" + L + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage + 1) + "><img src='images/last.gif' border=0 style='vertical-align:bottom' /></A> ";
		else
		{
			sLp = sLp + "<font color=#CCCCCC>>></font>";
		}
		return sLp;
	}
	#endregion BuildPagerSimple
	#region BuildPagerWithProduct

	/// <summary>
	/// Renders the same pager as BuildPagerSimple, with every link also carrying DMSP = Id_Global
	/// and N = NumPage so the product category and page size survive paging.
	/// </summary>
	public static string BuildPagerWithProduct(string L, int nPage, string Id_Stores, string Script_Name, int NumPage, short MODE_RESULTS, int nPageCount, int nPageEnd, int Id_Global)
	{
		int k;
		string sLp = "";
		if (nPage > 1)
			sLp = sLp + "<A HREF=?L=" + L + "&DMSP=" + Id_Global + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage - 1) + "><img src='images/first.gif' border=0 style='vertical-align:bottom' /></A> ";
		else
		{
			sLp = sLp + "<font color=#CCCCCC><<</font> ";
		}
		for (k = 1; k <= nPageEnd; k++)
			if (k == nPage) sLp = sLp + "<b>[" + k + "]</b> ";
			else sLp = sLp + "<A HREF=?L=" + L + "&DMSP=" + Id_Global + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + k + ">" + k + "</A> ";
		if (nPage < nPageCount)
			sLp = sLp + "<A HREF=?L=" + L + "&DMSP=" + Id_Global + "&N=" + NumPage + "&Mode=" + MODE_RESULTS + "&Page=" + (nPage + 1) + "><img src='images/last.gif' border=0 style='vertical-align:bottom' /></A> ";
		else
		{
			sLp = sLp + "<font color=#CCCCCC>>></font>";
		}
		return sLp;
	}
	#endregion BuildPagerWithProduct
	#region  DisplayTotalRec
	/// <summary>
	/// Shows the record range for the page. DDListNPage must be a DropDownList whose Text is the
	/// page size as an int. With a size of 10 and 45 records, page 3 shows 21-30 and page 5 shows
	/// 41-45. Page 1 always shows 1-&lt;size&gt;, even when there are fewer records.
	/// </summary>
	public static string DisplayTotalRec(int nPage, object DDListNPage, int nRecCount)
	{
		if (nPage > 1)
		{
			if (nPage * int.Parse(((DropDownList)DDListNPage).Text) < nRecCount)
				return "Hiển thị  <b>" + (nPage * int.Parse(((DropDownList)DDListNPage).Text) - int.Parse(((DropDownList)DDListNPage).Text) + 1) + "-" + (nPage * int.Parse(((DropDownList)DDListNPage).Text)) + "</b>  trong tổng số <b>" + nRecCount + "</b> sản phẩm";
			else
				return "Hiển thị  <b>" + (nPage * int.Parse(((DropDownList)DDListNPage).Text) - int.Parse(((DropDownList)DDListNPage).Text) + 1) + "-" + nRecCount + "</b>  trong tổng số <b>" + nRecCount + "</b> sản phẩm";
		}
		else return "Hiện thị  <b>1-" + ((DropDownList)DDListNPage).Text + "</b>  trong trang số <b>" + nRecCount + "</b> sản phẩm";
	}
	#endregion DisplayTotalRec

	#region UploadPic
	// Files of these types the web server runs, or reads as its settings, so no upload is saved as one.
	static readonly string[] ServerPageTypes = { ".aspx", ".asmx", ".ashx", ".asax", ".ascx", ".axd", ".svc", ".rem", ".soap", ".master", ".config", ".asp" };
	/// <summary>
	/// Saves an upload into sFolder, which must end with a separator because it is joined directly.
	/// It returns "ok*&lt;saved name&gt;", "ok*N/A" when no file was chosen, or a message, so
	/// callers test for the "ok*" prefix. The name is the current tick count when bRename is true,
	/// and otherwise the client file name before its first dot.
	/// </summary>
	public static string UploadPic(HtmlInputFile objFile, string sFolder, double iMaxSize, bool bRename)
	{
		if ((objFile.Value.Length <= 0))
			return "ok*N/A";
		string fullName;
		string fileName = DateTime.Now.Ticks.ToString();
		if (!bRename)
		{
			int index = 0;
			fileName = objFile.Value;
			// Takes the text after the last backslash, so a full Windows path such as
			// C:\pics\cat.jpg yields "cat".
			index = fileName.LastIndexOf("\\") + 1;
			fileName = fileName.Substring(index).Split('.')[0];
		}
		string sResults;
		try
		{
			// Compares whole kilobytes with a limit of iMaxSize megabytes. With iMaxSize 0.5 the
			// limit is 512 KB, and a 524,800-byte file counts as 512 KB and passes.
			if ((objFile.PostedFile.ContentLength / 1024) > iMaxSize * 1024)
			{
				sResults = "Kích cỡ tập tin upload phải nhỏ hơn " + iMaxSize + " mb!";
			}
			else
			{
				// Appends everything from the client name's first dot, so "a.tar.gz" gets
				// ".tar.gz". A name with no dot makes Substring throw, which gives the failure
				// message.
				fileName = fileName.Replace(":", "") + objFile.Value.Substring(objFile.Value.IndexOf("."));
				fullName = sFolder + fileName;
				if (Array.IndexOf(ServerPageTypes, Path.GetExtension(fileName).ToLowerInvariant()) >= 0)
					sResults = "Tập tin upload không hợp lệ.";
				else if (File.Exists(fullName))
				{
					if (!bRename)
					{
						objFile.PostedFile.SaveAs(sFolder + fileName);
						sResults = "ok*" + fileName;
					}
					else
					{
						// Only one "a" prefix is tried, so an existing file that already has the
						// "a" prefix is overwritten.
						objFile.PostedFile.SaveAs(sFolder + "a" + fileName);
						sResults = "ok*a" + fileName;
					}
				}
				else
				{
					objFile.PostedFile.SaveAs(sFolder + fileName);
					sResults = "ok*" + fileName;
				}
			}
		}
		catch (Exception)
		{
			sResults = "Upload tập tin không hoàn tất!";
		}
		return sResults;
	}
	#endregion UploadPic
	#region UploadPic 30-04-2008
	/// <summary>
	/// Works the same as the overload above, but every saved name starts with
	/// "&lt;W&gt;_&lt;H&gt;_" so the size travels in the file name.
	/// </summary>
	public static string UploadPic(HtmlInputFile objFile, string sFolder, double iMaxSize, bool bRename, int W, int H)
	{
		if ((objFile.Value.Length <= 0))
			return "ok*N/A";
		string fullName;
		string fileName = DateTime.Now.Ticks.ToString();
		fileName = W.ToString() + "_" + H.ToString() + "_" + fileName;
		if (!bRename)
		{
			int index = 0;
			fileName = objFile.Value;
			index = fileName.LastIndexOf("\\") + 1;
			// Drops the last four characters, assuming a three-letter extension. "cat.jpg" with W
			// 200 and H 150 saves as "200_150_cat.jpg", while "cat.jpeg" becomes
			// "200_150_cat..jpeg". This line is outside the try, so a name under four characters
			// throws to the caller.
			fileName = fileName.Substring(index, fileName.Length - index - 4);
			fileName = W.ToString() + "_" + H.ToString() + "_" + fileName;
		}
		string sResults;
		try
		{
			if ((objFile.PostedFile.ContentLength / 1024) > iMaxSize * 1024)
			{
				sResults = "Kích cỡ tập tin upload phải nhỏ hơn " + iMaxSize + " mb!";
			}
			else
			{
				fileName = fileName.Replace(":", "") + objFile.Value.Substring(objFile.Value.IndexOf("."));
				fullName = sFolder + fileName;
				if (Array.IndexOf(ServerPageTypes, Path.GetExtension(fileName).ToLowerInvariant()) >= 0)
					sResults = "Tập tin upload không hợp lệ.";
				else if (File.Exists(fullName))
				{
					if (!bRename)
					{
						objFile.PostedFile.SaveAs(sFolder + fileName);
						sResults = "ok*" + fileName;
					}
					else
					{
						objFile.PostedFile.SaveAs(sFolder + "a" + fileName);
						sResults = "ok*a" + fileName;
					}
				}
				else
				{
					objFile.PostedFile.SaveAs(sFolder + fileName);
					sResults = "ok*" + fileName;
				}
			}
		}
		catch (Exception)
		{
			sResults = "Upload tập tin không hoàn tất!";
		}
		return sResults;
	}
	#endregion UploadPic 30-04-20008
	#region	sImage_Flash
	/// <summary>
	/// Returns markup for a media file sized W by H: an embedded-object tag for ".swf", a media
	/// player object for ".wmv", and an img tag otherwise. "n/a" in any case gives "". The
	/// extension test matches anywhere after the first character, and ".swf" is checked first.
	/// </summary>
	public static string sImage_Flash(string sPic, string sPath, int W, int H)
	{
		string ss;
		string sA;
		if (sPic.ToLower() == "n/a") { return ""; }
		ss = sPic;
		ss = ss.ToLower();
		sA = null;
		if (ss.LastIndexOf(".swf") > 0)
		{
			sA = "<object classid=\"clsid:D27CDB6E-AE6D-11cf-96B8-444553540000\" codebase=\"http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=7,0,19,0\" width=" + W + " height=" + H + " >";
			sA = sA + "<param name=\"movie\" value=\"" + sPath + sPic + "\">";
			sA = sA + "<param name=\"quality\" value=\"high\">";
			sA = sA + "<param name=\"wmode\" value=\"transparent\"> ";
			sA = sA + "<embed src=\"" + sPath + sPic + "\" quality=\"high\" wmode=\"transparent\" pluginspage=\"http://www.macromedia.com/go/getflashplayer\" type=\"application/x-shockwave-flash\" width=" + W + " height=" + H + " ></embed>";
			sA = sA + "</object>";
			return sA;
		}
		else if (ss.LastIndexOf(".wmv") > 0)
		{
			string sP = sPath;
			// Removes every "../", so "../../store/" becomes "store/" for the player's URL.
			sP = sP.Replace("../", "");
			sA = "<OBJECT id=WindowsMediaPlayer1 width=" + W + " height=" + H + " align=left classid=clsid:6BF52A52-394A-11D3-B153-00C04F79FAA6>";
			sA = sA + "<PARAM NAME=\"URL\" VALUE=\"" + sP + sPic + "\">";
			sA = sA + "<PARAM NAME=\"rate\" VALUE=\"1\">";
			sA = sA + "<PARAM NAME=\"balance\" VALUE=\"0\">";
			sA = sA + "<PARAM NAME=\"playCount\" VALUE=\"1\">";
			sA = sA + "<PARAM NAME=\"autoStart\" VALUE=\"0\">";
			sA = sA + "<PARAM NAME=\"currentMarker\" VALUE=\"0\">";
			sA = sA + "<PARAM NAME=\"currentPosition\" VALUE=\"0\">";
			sA = sA + "<PARAM NAME=\"defaultFrame\" VALUE=\"\">";
			sA = sA + "<PARAM NAME=\"invokeURLs\" VALUE=\"-1\">";
			sA = sA + "<PARAM NAME=\"baseURL\" VALUE=\"\">";
			sA = sA + "<PARAM NAME=\"volume\" VALUE=\"75\">";
			sA = sA + "<PARAM NAME=\"mute\" VALUE=\"0\">";
			sA = sA + "<PARAM NAME=\"uiMode\" VALUE=\"full\">";
			sA = sA + "<PARAM NAME=\"stretchToFit\" VALUE=\"0\">";
			sA = sA + "<PARAM NAME=\"windowlessVideo\" VALUE=\"0\">";
			sA = sA + "<PARAM NAME=\"enabled\" VALUE=\"-1\">";
			sA = sA + "<PARAM NAME=\"enableContextMenu\" VALUE=\"-1\">";
			sA = sA + "<PARAM NAME=\"fullScreen\" VALUE=\"0\">";
			sA = sA + "<PARAM NAME=\"SAMIStyle\" VALUE=\"\">";
			sA = sA + "<PARAM NAME=\"SAMILang\" VALUE=\"\">";
			sA = sA + "<PARAM NAME=\"SAMIFilename\" VALUE=\"\">";
			sA = sA + "<PARAM NAME=\"captioningID\" VALUE=\"\">";
			sA = sA + "<PARAM NAME=\"enableErrorDialogs\" VALUE=\"0\">";
			sA = sA + "<embed width=" + W + " height=" + H + " displaysize=\"0\" volume='100' animationAtStart='0' playcount='999' autostart=\"0\" transparentatstart=\"0\" name=\"MediaPlayer\" src=\"" + sP + sPic + "\" pluginspage=\"http://www.microsoft.com/Windows/MediaPlayer/\" type=\"application/x-mplayer2\" />";
			sA = sA + "</OBJECT>";
			return sA;
		}
		else
		{
			return "<img src='" + sPath + sPic + "' width=" + W + " height=" + H + " />";
		}
	}
	#endregion sImage_Flash

	#region SP1
	/// <summary>
	/// Renders one product cell for row i: a name link with a hover tip, the picture, and the
	/// price. The name is escaped for the script string and shortened to 50 characters by
	/// splitString. Any exception replaces the whole cell with "error".
	/// </summary>
	public static string SP1(DataTable DT, int i, int Id_Stores)
	{
		string display = "";
		string sNameP = "";
		string sPic = "", sPicImg = "";
		string sLinkR = "";
		string sLinkMouse = "";
		try
		{
			sLinkR = "?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString();
			sNameP = DT.Rows[i]["Name"].ToString();
			sNameP = sNameP.Replace("'", "\\'");
			sNameP = sNameP.Replace("\"", "&quot;");
			display += "<DIV class=product-item>";
			display += @"<a onmouseover=""Tip('" + sNameP + @"')"" href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["id_global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString() + "'>";
			display += splitString(DT.Rows[i]["Name"].ToString(), 50);
			display += "</a><br>";
			sPic = Id_Stores + "/sanpham/" + DT.Rows[i]["image"].ToString();
			// The prefix has no dot, so the test passes only when the image name contains one.
			// "N/A" or empty skips the picture and the price.
			if (sPic.LastIndexOf(".") > 0)
			{
				// Each call runs a database query through LoadSmallImage, so a page of N products
				// makes N extra queries.
				sPicImg = Id_Stores + "/sanpham/" + LoadSmallImage(Convert.ToInt32(DT.Rows[i]["id"].ToString()));
				if (sPicImg.LastIndexOf(".") > 0)
				{
					if (sPicImg.LastIndexOf(".wmv") < 0)
						sLinkMouse = " onmouseover=\"ddrivetipMK('<img src=" + sPicImg + " width=300 border=0>', 300)\"  onmouseout=hideddrivetipMK() ";
					else
						sLinkMouse = "";
				}
				else
					sLinkMouse = "";
				display += "<a " + sLinkMouse + " href='" + sLinkR + "'>";
				display += "<img alt='' src='" + sPic + "' />";
				display += "</a>";
				string str = SetPrice(DT.Rows[i]["NewPrice"], DT.Rows[i]["UnitPrice"].ToString());

				// An empty formatted price, such as VND zero, is skipped before parsing. Otherwise
				// commas are removed and only prices above 0.1 are shown.
				if (str.Length > 0)
					if (double.Parse(str.Replace(",", "")) > 0.1)
						display += @"<div class=price><a>Đơn giá: " + str + " " + DT.Rows[i]["UnitPrice"] + "</a></div>";
			}
			display += "</div>";
		}
		catch (Exception)
		{
			display = "error";
		}
		return display;
	}
	#endregion SP1
	#region SP2
	/// <summary>
	/// Renders a list row with a thumbnail on the left, and the shortened name plus a details link
	/// on the right. Unlike SP1 it shows no price, and the hover preview is added for any small
	/// image that has a dot, including ".wmv".
	/// </summary>
	public static string SP2(DataTable DT, int i, int Id_Stores)
	{
		string display = "";

		string sNameP = "";
		string sPic = "", sPicImg = "";
		string sLinkR = "";
		string sLinkMouse = "";
		try
		{
			sLinkR = "?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString();
			sNameP = DT.Rows[i]["Name"].ToString();
			sNameP = sNameP.Replace("'", "\\'");
			sNameP = sNameP.Replace("\"", "&quot;");
			display += "<div class ='item-padding'></div>";
			display += "<div class ='item-e-store-list'>";
			display += "<table width='100%'><tr>";
			display += "<td width=100 height=100 class='imaborder'>"; sPic = Id_Stores + "/sanpham/" + DT.Rows[i]["image"].ToString();
			if (sPic.LastIndexOf(".") > 0)
			{
				sPicImg = Id_Stores + "/sanpham/" + LoadSmallImage(Convert.ToInt32(DT.Rows[i]["id"].ToString()));
				if (sPicImg.LastIndexOf(".") > 0)
					sLinkMouse = " onmouseover=\"ddrivetipMK('<img src=" + sPicImg + " width=300 border=0>', 300)\"  onmouseout=hideddrivetipMK() ";
				else sLinkMouse = "";

				display += "<a " + sLinkMouse + " href='" + sLinkR + "'>";
				display += "<img alt='' src='" + sPic + "' />";
				display += "</a>";
			}
			display += "</td>";
			display += "<td width=10> </td>";
			display += "<td valign='top'><span class='item-name'>";
			display += @"<a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["id_global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString() + "'>";
			display += splitString(DT.Rows[i]["Name"].ToString(), 50);
			display += "</a>";
			display += "</span><br />";
			display += "<a href='" + sLinkR + "'><b>Xem chi tiết</b></a>";
			display += "</td>";
			display += "</tr></table>";
			display += "</div>";

		}
		catch (Exception)
		{
			display = "error";
		}
		return display;
	}
	#endregion SP2
	#region SP3
	/// <summary>
	/// Renders a large card: name, creation date, and the picture returned by LoadSmallImage. The
	/// result is used without a dot check, so an empty result gives the src
	/// "&lt;store&gt;/sanpham/".
	/// </summary>
	public static string SP3(DataTable DT, int i, int Id_Stores)
	{
		string display = "";
		string sNameP = "";
		string sPic = "";
		string sLinkR = "";
		string sLinkMouse = "";
		try
		{
			sLinkR = "?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString();
			sNameP = DT.Rows[i]["Name"].ToString();
			sNameP = sNameP.Replace("'", "\\'");
			sNameP = sNameP.Replace("\"", "&quot;");
			display += "<div class ='item-padding'></div>";
			display += " <div class='item-e-store-list'>";
			display += "<table width='100%'><tr>";
			display += "<tr><td class=item-namebig>";
			display += "<SPAN class=item-name>";
			display += @"<a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["id_global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString() + "'>";
			display += splitString(DT.Rows[i]["Name"].ToString(), 50);
			display += "</a>";
			display += "</SPAN></td>";
			display += "<td class=item-datebig>";
			display += "<a class='update'>Cập nhật: " + DT.Rows[i]["datecreate"].ToString() + "</a>";
			display += "</td></tr>";
			display += "<TR><TD class=imaborderbig colspan='2'>";
			sPic = Id_Stores + "/sanpham/" + LoadSmallImage(Convert.ToInt32(DT.Rows[i]["id"].ToString()));
			display += "<a " + sLinkMouse + " href='" + sLinkR + "'>";
			display += "<img alt='Nhấp vào để xem chi tiết.' border=0 src='" + sPic + "' />";
			display += "</a>";
			display += "</TD></TR>";
			display += "</TBODY></TABLE>";
			display += "</div>";

		}
		catch (Exception)
		{
			display = "error";
		}
		return display;
	}
	#endregion
	#region SP4
	/// <summary>
	/// Uses the same layout as SP2 but skips the small-image query, so the picture link has no
	/// hover preview.
	/// </summary>
	public static string SP4(DataTable DT, int i, int Id_Stores)
	{
		string display = "";
		string sNameP = "";
		string sPic = "";
		string sLinkR = "";
		string sLinkMouse = "";
		try
		{
			sLinkR = "?L=ChiTietSP&DMSP=" + DT.Rows[i]["Id_Global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString();
			sNameP = DT.Rows[i]["Name"].ToString();
			sNameP = sNameP.Replace("'", "\\'");
			sNameP = sNameP.Replace("\"", "&quot;");
			display += "<div class ='item-padding'></div>";
			display += "<div class ='item-e-store-list'>";
			display += "<table width='100%'><tr>";
			display += "<td width=100 height=100 class='imaborder'>";
			sPic = Id_Stores + "/sanpham/" + DT.Rows[i]["image"].ToString();
			if (sPic.LastIndexOf(".") > 0)
			{
				display += "<a " + sLinkMouse + " href='" + sLinkR + "'>";
				display += "<img alt='' src='" + sPic + "' />";
				display += "</a>";
			}
			display += "</td>";
			display += "<td width=10> </td>";
			display += "<td valign='top'><span class='item-name'>";
			display += @"<a href='?L=ChiTietSP&DMSP=" + DT.Rows[i]["id_global"].ToString() + "&DSSP=" + DT.Rows[i]["id"].ToString() + "'>";
			display += splitString(DT.Rows[i]["Name"].ToString(), 50);
			display += "</a>";
			display += "</span><br />";
			display += "<a href='" + sLinkR + "'><b>Xem chi tiết</b></a>";
			display += "</td>";
			display += "</tr></table>";
			display += "</div>";

		}
		catch (Exception)
		{
			display = "error";
		}
		return display;
	}
	#endregion SP4
	#region LoadSmallImage
	/// <summary>
	/// Returns imageL from the first row of dvt_LoadSmallImage for product Index. It returns ""
	/// when there are no rows or when anything throws. Fill opens and closes the new connection
	/// itself.
	/// </summary>
	public static string LoadSmallImage(int Index)
	{
		SqlDataAdapter Cmd = null;
		DataSet DS = new DataSet();
		try
		{
			Cmd = new SqlDataAdapter("dvt_LoadSmallImage", new Connector().conn);
			Cmd = AddIdParameter(Cmd, Index);
			DS = new DataSet();
			Cmd.Fill(DS);
			if (DS.Tables[0].Rows.Count > 0)
			{
				Cmd.Dispose();
				Cmd = null;
				return DS.Tables[0].Rows[0]["imageL"].ToString();
			}
			else return "";
		}
		catch
		{
			return "";
		}
	}
	#endregion 
}
