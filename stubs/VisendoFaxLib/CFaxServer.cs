// Stand-in for the fax server's client library. Send puts the fax into the fax server's queue:
// the document goes into the install folder's jobs\ as <nr>.<type>, beside <nr>.Job, whose one
// line reads: nr user e-mail recipient date time attempts status file. The install folder is the
// one the service key's ImagePath names.
using System;
using System.Globalization;
using System.IO;
using Microsoft.Win32;

namespace VisendoFaxLib
{
	public class CFaxServer
	{
		private string fileType;
		private byte[] document;

		public void InitConnection(string fileType, string user, string time)
		{
			this.fileType = fileType;
		}

		public void SendFile(byte[] document)
		{
			this.document = document;
		}

		public void Send(string number, string email, string sender, string time, int attempts, string fileType)
		{
			if (this.fileType == null || document == null)
				throw new InvalidOperationException("No fax connection: InitConnection and SendFile must come before Send.");
			string jobs = InstallFolder();
			if (jobs == null)
				throw new InvalidOperationException("The fax server is not installed on this machine.");
			jobs = Path.Combine(jobs, "jobs");
			Directory.CreateDirectory(jobs);
			int nr = 1;
			while (File.Exists(Path.Combine(jobs, nr + ".Job"))) nr++;
			string file = nr + "." + fileType;
			File.WriteAllBytes(Path.Combine(jobs, file), document);
			DateTime when;
			if (!DateTime.TryParse(time, out when)) when = DateTime.Now;
			string line = string.Join(" ", new string[] { nr.ToString(), sender, email, number,
				when.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture), attempts.ToString(), "Wartend", file });
			File.WriteAllText(Path.Combine(jobs, nr + ".Job"), line + Environment.NewLine);
		}

		public void EndConnection()
		{
			fileType = null;
			document = null;
		}

		private static string InstallFolder()
		{
			using (RegistryKey key = Registry.LocalMachine.OpenSubKey(@"SYSTEM\CurrentControlSet\Services\VisendoFaxService"))
			{
				string image = key == null ? null : key.GetValue("ImagePath") as string;
				if (string.IsNullOrEmpty(image)) return null;
				string folder = image.Trim('"').Replace('\\', Path.DirectorySeparatorChar);
				folder = Path.GetDirectoryName(folder);
				return Directory.Exists(folder) ? folder : null;
			}
		}
	}
}
