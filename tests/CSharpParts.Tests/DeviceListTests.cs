using System;
using System.IO;
using BrireNia;
using Xunit;

// BrireNia's device list, read from a device file the test gives the hardware stand-in.
public class DeviceListTests : IDisposable
{
	private readonly string file = Path.GetTempFileName();

	public DeviceListTests()
	{
		Environment.SetEnvironmentVariable("FAX_HARDWARE_FILE", file);
	}

	public void Dispose()
	{
		File.Delete(file);
	}

	[Fact]
	public void GetDeviceList_ListsIsdnThenAnalogDevices_AndSetsTheCounts()
	{
		// The modem line comes first, yet controllers are listed first: the two ISDN controllers
		// take numbers 0 and 1, so the modem becomes device 2.
		File.WriteAllLines(file, new[] {
			"MODEM;1;Inactive;false;Modem A",
			"ISDN;2;Active;true;Controller A;CAPI 2.0;BRI",
			"ISDN;30;Active;false;Controller B",
		});
		using (CHardwareInfo info = new CHardwareInfo())
		{
			ValueType[] devices = info.GetDeviceList("test");

			Assert.Equal(3, devices.Length);
			DeviceInfo first = (DeviceInfo) devices[0], third = (DeviceInfo) devices[2];
			Assert.Equal(new object[] { 0, 0, 2, "Active", "Controller A", true }, new object[] { first.DeviceNumber, first.nType, first.Channels, first.State, first.Description, first.bIsSelected });
			Assert.Equal(new object[] { 2, 1, "Inactive", "Modem A", false }, new object[] { third.DeviceNumber, third.nType, third.State, third.Description, third.bIsSelected });
			Assert.Equal(2, info.GetNrISDNDevices());
			Assert.Equal(1, info.GetNrAnalogDevices());
			Assert.True(info.ISDNAvailable());
			Assert.Equal(new[] { "CAPI 2.0", "BRI" }, info.GetDeviceExtInfo(0));
			// The modem line has exactly five fields, so its extended info is an empty array; an
			// index past the list, or a negative one, gives null.
			Assert.Empty(info.GetDeviceExtInfo(2));
			Assert.Null(info.GetDeviceExtInfo(3));
			Assert.Null(info.GetDeviceExtInfo(-1));
		}
	}

	[Fact]
	public void GetDeviceList_WithNoDevices_IsEmpty_AndIsdnIsNotAvailable()
	{
		File.WriteAllText(file, "# no devices\n");
		using (CHardwareInfo info = new CHardwareInfo())
		{
			Assert.Empty(info.GetDeviceList("test"));
			Assert.Equal(0, info.GetNrISDNDevices());
			Assert.Equal(0, info.GetNrAnalogDevices());
			// ISDNAvailable is false here because the only line is a # comment, so no controller
			// was read.
			Assert.False(info.ISDNAvailable());
			Assert.Null(info.GetDeviceExtInfo(0));
		}
	}
}
