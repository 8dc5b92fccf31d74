// Stand-in for AccessDataSource under Mono, mapped over it in Web.config. Mono has no OleDb, and
// the OleDbConnection that Mono's AccessDataSource creates fails in its constructor and then
// ends the whole process from its finalizer. This one creates no connection: a select fails
// with the error OleDb gives under Mono.
using System;
using System.Collections;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace WindowsHost
{
	public class AccessDataSourceStandIn : AccessDataSource
	{
		protected override SqlDataSourceView CreateDataSourceView(string viewName)
		{
			return new NoOleDbView(this, viewName, Context);
		}

		private class NoOleDbView : SqlDataSourceView
		{
			public NoOleDbView(SqlDataSource owner, string name, HttpContext context) : base(owner, name, context)
			{
			}

			protected override IEnumerable ExecuteSelect(DataSourceSelectArguments arguments)
			{
				throw new NotImplementedException("OleDb is not implemented.");
			}
		}
	}
}
