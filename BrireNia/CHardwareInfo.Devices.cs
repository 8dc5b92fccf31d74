using System;
using System.Runtime.InteropServices;

namespace BrireNia
{
	/// <summary>One fax device: an ISDN controller (nType 0) or an analog modem (nType 1).</summary>
	public struct DeviceInfo
	{
		public int DeviceNumber;
		public int nType;
		public int Channels;
		public string State;
		public string Description;
		public bool bIsSelected;
		public string[] sExtendedInfo;
	}

	/// <summary>The ISDN controllers of the machine.</summary>
	public struct CISDNManager
	{
		public int nControllers;
		public int nChannels;

		public DeviceInfo[] GetControllers()
		{
			DeviceInfo[] controllers = FaxHardwareStandIn.ReadDevices(0);
			nControllers = controllers.Length;
			nChannels = 0;
			foreach (DeviceInfo controller in controllers) nChannels += controller.Channels;
			return controllers;
		}
	}

	/// <summary>The analog modems of the machine.</summary>
	public struct CModemInfo
	{
		public int nModems;

		public DeviceInfo[] GetModems()
		{
			DeviceInfo[] modems = FaxHardwareStandIn.ReadDevices(1);
			nModems = modems.Length;
			return modems;
		}
	}

	public partial class CHardwareInfo
	{
		public unsafe CHardwareInfo()
		{
			pISDNManager = (CISDNManager*) Marshal.AllocHGlobal(sizeof(CISDNManager));
			*pISDNManager = new CISDNManager();
			pModemInfo = (CModemInfo*) Marshal.AllocHGlobal(sizeof(CModemInfo));
			*pModemInfo = new CModemInfo();
			DeviceInfoList = new System.ValueType[0];
		}

		/// <summary>
		/// Lists the ISDN controllers first, then the modems, numbered from 0 in that order, and
		/// sets the counts that GetNrISDNDevices, GetNrAnalogDevices and ISDNAvailable report.
		/// </summary>
		public unsafe System.ValueType[] GetDeviceList(string sServerpath)
		{
			m_sServerpath = sServerpath;
			DeviceInfo[] controllers = pISDNManager->GetControllers();
			DeviceInfo[] modems = pModemInfo->GetModems();
			m_RealIsdnCtrls = pISDNManager->nControllers;
			m_RealAnalogCtrls = pModemInfo->nModems;
			m_bUseISDN = m_RealIsdnCtrls > 0;
			m_RealNrChannels = pISDNManager->nChannels + m_RealAnalogCtrls;
			DeviceInfoList = new System.ValueType[controllers.Length + modems.Length];
			for (int i = 0; i < DeviceInfoList.Length; i++)
			{
				DeviceInfo device = i < controllers.Length ? controllers[i] : modems[i - controllers.Length];
				device.DeviceNumber = i;
				DeviceInfoList[i] = device;
			}
			m_bDevicesLoaded = true;
			return DeviceInfoList;
		}

		public unsafe void Destructor()
		{
			if (pISDNManager != null) Marshal.FreeHGlobal((IntPtr) pISDNManager);
			if (pModemInfo != null) Marshal.FreeHGlobal((IntPtr) pModemInfo);
			pISDNManager = null;
			pModemInfo = null;
			m_bDevicesLoaded = false;
		}
	}
}
