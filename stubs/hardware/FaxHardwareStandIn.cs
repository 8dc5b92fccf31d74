// Stand-in for the fax hardware (ISDN controllers and analog modems), which this machine does not
// have. It reports the devices listed in the file that the environment setting FAX_HARDWARE_FILE
// names, one device a line:  type;channels;state;selected;description[;extended info...]
// with type ISDN or MODEM. Empty lines and lines starting with # are skipped; no file, no devices.
using System;
using System.Collections.Generic;
using System.IO;

namespace BrireNia
{
	internal static class FaxHardwareStandIn
	{
		public const string Setting = "FAX_HARDWARE_FILE";

		public static DeviceInfo[] ReadDevices(int nType)
		{
			List<DeviceInfo> devices = new List<DeviceInfo>();
			string file = Environment.GetEnvironmentVariable(Setting);
			if (string.IsNullOrEmpty(file) || !File.Exists(file)) return devices.ToArray();
			foreach (string line in File.ReadAllLines(file))
			{
				if (line.Trim().Length == 0 || line.StartsWith("#")) continue;
				string[] f = line.Split(';');
				if ((f[0].Trim().ToUpperInvariant() == "ISDN" ? 0 : 1) != nType) continue;
				DeviceInfo d = new DeviceInfo();
				d.nType = nType;
				d.Channels = int.Parse(f[1]);
				d.State = f[2].Trim();
				d.bIsSelected = bool.Parse(f[3]);
				d.Description = f[4].Trim();
				d.sExtendedInfo = new string[f.Length - 5];
				Array.Copy(f, 5, d.sExtendedInfo, 0, d.sExtendedInfo.Length);
				devices.Add(d);
			}
			return devices.ToArray();
		}
	}
}
