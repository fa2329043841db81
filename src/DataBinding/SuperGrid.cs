using System;
using System.Drawing;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Data;

namespace databinding
{
	public class SuperGrid : System.Web.UI.WebControls.DataGrid
	{
		private System.Drawing.Color m_SelectBackColor = Color.SkyBlue;
		public string PagerCurrentPageCssClass = "";
		public string PagerLinksCssClass = "";

		public SuperGrid()
		{
			// 
			// Paging support
			//
			PagerStyle.Mode = PagerMode.NumericPages;
			PagerStyle.BackColor = Color.Gainsboro;
			PagerStyle.PageButtonCount = 10;
			PagerStyle.HorizontalAlign = HorizontalAlign.Right;

			AllowPaging = true;
			PageSize = 7;

			//
			// Visual properties
			//
			GridLines = GridLines.None;
			CellSpacing = 2;
			CellPadding = 2;
			BackColor = Color.White;
			BorderColor = Color.Black;
			BorderStyle = BorderStyle.Solid;
			BorderWidth = 1;
			ForeColor = Color.Black;
			Font.Size = FontUnit.XSmall;
			Font.Name = "Verdana";
			ItemStyle.BackColor = Color.Beige;
			AlternatingItemStyle.BackColor = Color.PaleGoldenrod;
			HeaderStyle.Font.Bold = true;
			HeaderStyle.BackColor = Color.Brown;
			HeaderStyle.ForeColor = Color.White;
			HeaderStyle.HorizontalAlign = HorizontalAlign.Center;

			//
			// Sorting options
			//
			AllowSorting = true;

			ViewState["SortedAscending"] = "yes";
			ViewState["RowSelectFilter"] = "";

			//
			// A shadowed grid...
			//
			Style["filter"] = "progid:DXImageTransform.Microsoft.dropshadow(OffX=2, OffY=2, Color='gray', Positive='true')";

			//
			// Event routing to inner methods
			//
			this.Init		+= new System.EventHandler(OnInit);
			this.ItemCreated += new System.Web.UI.WebControls.DataGridItemEventHandler(OnItemCreated);
			this.SortCommand += new System.Web.UI.WebControls.DataGridSortCommandEventHandler(OnSortCommand);
			this.PageIndexChanged += new System.Web.UI.WebControls.DataGridPageChangedEventHandler(OnPageIndexChanged);
		}
		

		public event EventHandler UpdateView;


		/// <summary>
		/// OnUpdateView event
		/// </summary>
		protected virtual void OnUpdateView(EventArgs e) 
		{
			if (UpdateView != null)
				UpdateView(this, e);
		}


		//
		// Manage the exchange of data to and from ViewState
		//
		public string SortExpression
		{
			get { return (string) ViewState["CurrentSortExpression"];}
			set { ViewState["CurrentSortExpression"] = value;}
		}
		public string RowSelectFilter
		{
			get { return (string) ViewState["RowSelectFilter"];}
			set { ViewState["RowSelectFilter"] = value;}
		}
		public Color SelectBackColor
		{
			get { return m_SelectBackColor;}
			set { m_SelectBackColor = value;}
		}

		public override object DataSource
		{
			get { return base.DataSource;}
			set { 
				base.DataSource = value;
				
				// Add the RowSelectFilter property to rows in the DataView
				System.Data.DataTable _dt = null;
				if (DataSource is System.Data.DataTable)
					_dt = (System.Data.DataTable) DataSource;
				else if (DataSource is System.Data.DataView)
					_dt = ((System.Data.DataView) DataSource).Table;

				// Need to add columns at run-time? Well date can be 
				// table readonly and you just have to do it.
				try
				{
					if (_dt.Columns.Contains("RowSelectFilter"))
						_dt.Columns["RowSelectFilter"].Expression = RowSelectFilter;
					else 
					{
						// A DataColumn object is the mean for creating a column.
						//						
						DataColumn dc = new DataColumn("RowSelectFilter", typeof(System.Boolean), RowSelectFilter);
						_dt.Columns.Add(dc);
					}
				}
				catch
				{
					RowSelectFilter = "";
				}
			}
		}
	
		/// <summary>
		/// Page is initializing, update view to reflect current sorting
		/// </summary>
		public void OnInit(Object sender, EventArgs e)
		{
			if (SortExpression != null && SortExpression != "")
			{
				ProcessSortExpression(SortExpression);
				PrepareSortExpression();
			}
		}


		/// <summary>
		/// Format items by the time there're created
		/// </summary>
		public void OnItemCreated(Object sender, DataGridItemEventArgs e)
		{
			// Be sure we're here to prove some formatting
			//
			ListItemType ItemType = e.Item.ItemType;

			
			// Item of type Item or AlternatingIte? See if it's the selected
			// one. If so, apply SelectBackColor.
			//
			if (ItemType == ListItemType.Item || 
				ItemType == ListItemType.AlternatingItem)
			{ 
				DataRowView drv = (DataRowView) e.Item.DataItem;
				if (drv != null && RowSelectFilter != "" && (bool) drv["RowSelectFilter"] == true)
					e.Item.BackColor = SelectBackColor;
			}


			
			// Item of type pager? Format all links in the pager
			//
			if (ItemType == ListItemType.Pager)
			{
				TableCell PagerRow = (TableCell) e.Item.Controls[0];
				
				for (int i=0; i<PagerRow.Controls.Count; i+=2)
				{
					Object o = PagerRow.Controls[i];

					if (o is LinkButton)
					{
						LinkButton b = (LinkButton) o;
						b.Text = "[ " + b.Text + " ]";
						b.CssClass = PagerLinksCssClass;
					}
					else 
					{
						Label l = (Label) o;
						l.Text = "Page " + l.Text;
						if (PagerCurrentPageCssClass == "")
						{
							l.ForeColor = Color.Blue;
							l.Font.Bold = true;
						}
						else
							l.CssClass = PagerCurrentPageCssClass;
					}
				}
			}



			// For header items only... Add dir symbol to differentiate
			// sorting columns from header urls.
			//
			if (ItemType == ListItemType.Header)
			{
				for (int i=0; i<this.Columns.Count; i++)
				{
					TableCell cell = e.Item.Cells[i];
					if (IsSortedByThisField(this.Columns[i].SortExpression)) 
					{
						cell.ToolTip = "Sorted by: " + ViewState["CurrentSortExpression"].ToString();
						
						Label sign = new Label();
						sign.Font.Name = "webdings";
						sign.Font.Size = FontUnit.XSmall;
						sign.Text = GetOrderSymbol();					
						cell.Controls.Add(sign);
					}
				}
			}
		}
		
		
		
		/// <summary>
		/// Respond to sorting command raised by the web server
		/// </summary>
		public void OnSortCommand(Object sender, DataGridSortCommandEventArgs e)
		{
			// Process the sort expression 
			ProcessSortExpression(e.SortExpression);

			// Format and copy the sort expression
			//
			PrepareSortExpression();

			// Raise the event to update the view
			OnUpdateView(EventArgs.Empty);
		}



		/// <summary>
		/// Raised when a new page must be displayed
		/// </summary>
		public void OnPageIndexChanged(Object sender, DataGridPageChangedEventArgs e)
		{
			this.CurrentPageIndex = e.NewPageIndex;
			
			// Raise the event to update the view
			OnUpdateView(EventArgs.Empty);
		}



		/// <summary>
		/// Process the sort expression and stores initial values 
		/// </summary>		
		private void ProcessSortExpression(String strNewSortExpr)
		{
			String strSortingFields  = (String) ViewState["SortingFields"];
			String strSortingOrders  = (String) ViewState["SortingOrders"];

			char[] charArray = {','};
			String[] strFields = strNewSortExpr.Split(charArray);

			ViewState["ColumnSortExpression"] = strNewSortExpr;
			String strTmpField = "";
			String strCommand = "";

			for (int i=0; i<strFields.Length; i++)
			{
				String strOneField = strFields[i].ToLower().Trim();
				if (strOneField.EndsWith(" desc"))
				{
					strCommand += "desc,";
					int iPos = strOneField.LastIndexOf(" desc");
					strTmpField += strOneField.Substring(0,iPos).Trim() + ",";	
				}
				else 
				{
					strCommand += "asc,";
					
					try
					{
						int iPos = strOneField.LastIndexOf(" asc");
						strTmpField += strOneField.Substring(0,iPos).Trim() + ",";	
					}
					catch
					{
						strTmpField += strOneField + ",";	
					}
				}
				
			}
			
			strTmpField = strTmpField.Trim(charArray);
			strCommand = strCommand.Trim(charArray);

			if (strSortingFields == strTmpField && strSortingOrders != "")
			{
				String[] arrOrders = strSortingOrders.Split(charArray);
				strCommand = "";
				for (int i=0; i<arrOrders.Length; i++)
					if (arrOrders[i] == "desc")
						strCommand += "asc,";
					else
						strCommand += "desc,";

				strCommand = strCommand.Trim(charArray);					
			}

			ViewState ["SortingFields"] = strTmpField;
			ViewState ["SortingOrders"] = strCommand;
		}



		/// <summary>
		/// Formats the final sort expression to be attached to the DataView
		/// View State values in formatted does as "field + order + field + order ..."
		/// </summary>
		private void PrepareSortExpression()
		{
			string strSortExpr = "";

			// Rebuild sort expression using view state values
			// each iteration backs one pair "field + order" in the view state
			//
			try 
			{
				String strSortingFields  = (String) ViewState["SortingFields"];
				String strSortingOrders  = (String) ViewState["SortingOrders"];

				char[] charArray = {','};
				
				String[] arrFields = strSortingFields.Split(charArray);
				String[] arrOrders = strSortingOrders.Split(charArray);

				for (int i = 0; i < arrFields.Length; i ++)
				{
					strSortExpr = strSortExpr + arrFields[i] + " " 
						+ arrOrders[i] + ",";
				}

				strSortExpr = strSortExpr.Trim(charArray);
			}
			catch {}

			// Store resulting sort expression
			ViewState["CurrentSortExpression"] = strSortExpr;
		}



		//
		// Auxiliary routines
		//
		private bool IsSortedByThisField(String strSortExpression)
		{
			String strLastSortExpr  = (String) ViewState["ColumnSortExpression"];
			return (strSortExpression == strLastSortExpr);
		}


		private String GetOrderSymbol()
		{
			String strSortingOrders  = (String) ViewState["SortingOrders"];
			
			if (strSortingOrders.StartsWith("desc"))
				return " 6";
			return " 5";
		}

	}
}
