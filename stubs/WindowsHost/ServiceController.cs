// Stand-in for the Windows service control (Mono's ServiceController.Status throws
// NotImplementedException). A service is a key under HKLM\SYSTEM\CurrentControlSet\Services whose
// name or DisplayName is the service's name; its state lives in that key's value "Status"
// (a ServiceControllerStatus number), where Start and Stop leave it. Every machine is this one.
using System;
using System.ServiceProcess;
using Microsoft.Win32;

public class ServiceController : IDisposable
{
	private const string Services = @"SYSTEM\CurrentControlSet\Services";
	private readonly string serviceName;
	private ServiceControllerStatus status;

	public ServiceController(string name) : this(name, ".")
	{
	}

	public ServiceController(string name, string machineName)
	{
		serviceName = name;
		MachineName = machineName;
		Refresh();
	}

	public string MachineName { get; set; }

	public ServiceControllerStatus Status
	{
		get { return status; }
	}

	public void Dispose()
	{
	}

	public void Refresh()
	{
		using (RegistryKey key = OpenService(false))
			status = (ServiceControllerStatus) Convert.ToInt32(key.GetValue("Status", (int) ServiceControllerStatus.Stopped));
	}

	public void Start()
	{
		SetStatus(ServiceControllerStatus.Running);
	}

	public void Stop()
	{
		SetStatus(ServiceControllerStatus.Stopped);
	}

	private void SetStatus(ServiceControllerStatus newStatus)
	{
		using (RegistryKey key = OpenService(true))
			key.SetValue("Status", (int) newStatus);
		status = newStatus;
	}

	private RegistryKey OpenService(bool writable)
	{
		string found = null;
		using (RegistryKey services = Registry.LocalMachine.OpenSubKey(Services))
		{
			if (services != null)
				foreach (string name in services.GetSubKeyNames())
					using (RegistryKey key = services.OpenSubKey(name))
						if (name == serviceName || serviceName.Equals(key.GetValue("DisplayName")))
							found = name;
		}
		// Opened only after the keys above are closed: Mono's registry shares one handle per key.
		if (found != null)
			return Registry.LocalMachine.OpenSubKey(Services + "\\" + found, writable);
		throw new InvalidOperationException("Service " + serviceName + " was not found on computer '" + MachineName + "'.");
	}
}
