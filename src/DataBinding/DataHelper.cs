///
/// Simple logic for connecting with ADO.NET and create DataSet objects based on
/// specified commands... useful for tutorial and quick samples!
///

using System;
using System.Data;
using System.Data.SqlClient;

namespace databinding
{
	/// <summary>
	/// Summary description for DataHelper.
	/// </summary>
	public class DataHelper
	{
		private static String sConn = "server=localhost;uid=demo;pwd=;" + 
			"Initial Catalog=Northwind;";
		
		public static SqlDataReader GetDataReader(string sql)
		{
			// New command object
			SqlConnection oConn = new SqlConnection(sConn);
			SqlCommand oCmd = new SqlCommand(sql, oConn);

			// Open connection
			oConn.Open();

			// Create a new DataReader; a failed command closes the connection it opened
			SqlDataReader rdr;
			try
			{
				rdr = oCmd.ExecuteReader(CommandBehavior.CloseConnection);
			}
			catch
			{
				oConn.Close();
				throw;
			}

			// Return the data reader to the caller
			return rdr;
		}


		public static DataSet GetDataSet(string sql, string tablename)
		{
			// New command object
			DataSet ds = new DataSet();
			SqlDataAdapter da = new SqlDataAdapter(sql, sConn);

			// Fill the dataset
			da.Fill(ds, tablename);

			return ds;
		}
	}
}
