/*
 * Reports how many analog and ISDN controllers the hardware info holds, returns a device's
 * extended info strings by index, and frees resources through the dispose pattern. Dispose() runs
 * Dispose(true), which calls Destructor, and then suppresses finalization.
 */
using System;
using System.Data;

namespace BrireNia
{
	public partial class CHardwareInfo : IDisposable
	{
		public int GetNrAnalogDevices() { return m_RealAnalogCtrls; }
		public int GetNrISDNDevices() { return m_RealIsdnCtrls; }
		public bool ISDNAvailable() { return m_bUseISDN; }

		public string[] GetDeviceExtInfo(int nDeviceID)
		{
			// Valid indices run from 0 to Length-1. With 3 entries, index 2 passes because 3<=3,
			// while index 3 fails and returns null.
			if(nDeviceID>-1 && nDeviceID+1<= DeviceInfoList.Length)
			{
				return ((DeviceInfo) DeviceInfoList.GetValue(nDeviceID)).sExtendedInfo;
			}
			return null;
		}

		// Umsetzung des IDisposable-Interface
		protected virtual void 
		Dispose( Boolean bDisposing ) 
		{
			// Destructor runs only when the call passes true.
			if (bDisposing ) 
			{ 
				// Ressourcen freigeben.
				Destructor();
			} 
		}

		public void Dispose()
		{
			Dispose(true);
			// Verhindert, daß die Objektbereinigung GC (Garbage Collection) den Destruktor aufruft, da er nicht mehr
			// gebraucht wird.
			GC.SuppressFinalize(this);
		}

		protected bool m_bDevicesLoaded;
		protected bool m_bDevicesListsChanged;
		protected bool m_bLocked;

		protected int m_RealIsdnCtrls;
		protected int m_RealAnalogCtrls;
		protected bool m_bUseISDN;
		protected int m_RealNrChannels;
		protected int nReceiverMaxChannels;
		protected int nSenderMaxChannels;
		protected int nMaxChannels;
		protected unsafe CISDNManager* pISDNManager;
		protected unsafe CModemInfo* pModemInfo;
		protected bool m_bAutoConfig;

		/// <summary>
		/// Entries are unboxed as DeviceInfo in GetDeviceExtInfo.
		/// </summary>
		protected System.ValueType[] DeviceInfoList;

		protected string m_sServerpath;
	}
}
