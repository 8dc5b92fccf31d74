// Stand-in for Windows sign-in: nginx authenticates the browser (basic authentication) and
// passes the user name as REMOTE_USER; this module makes it the page's User.Identity.Name.
using System;
using System.Security.Principal;
using System.Web;

namespace WindowsHost
{
	public class RemoteUserModule : IHttpModule
	{
		public void Init(HttpApplication application)
		{
			application.AuthenticateRequest += delegate
			{
				HttpContext context = application.Context;
				HttpWorkerRequest request = (HttpWorkerRequest) ((IServiceProvider) context).GetService(typeof(HttpWorkerRequest));
				string user = request == null ? null : request.GetServerVariable("REMOTE_USER");
				if (!string.IsNullOrEmpty(user))
					context.User = new GenericPrincipal(new GenericIdentity(user, "Basic"), new string[0]);
			};
		}

		public void Dispose()
		{
		}
	}
}
