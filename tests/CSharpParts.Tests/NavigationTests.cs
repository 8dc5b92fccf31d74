/*
 * Checks that the typed navigation resource gives the expected strings for three keys, and that
 * its count of public static properties, less two, is 31.
 */
using Xunit;

// The navigation strings through their typed access (Resources/).
public class NavigationTests
{
	[Fact]
	public void Navigation_GivesTheStringsOfItsKeys()
	{
		Assert.Equal("Adressbuch", Resources.Navigation.Adressbuch);
		Assert.Equal("Log und Archivierung", Resources.Navigation.Log_und_Archivierung);
		Assert.Equal("Fax Server Web Admin", Resources.Navigation.LanmetorFaxServerWebadmin);
		Assert.Equal(31, typeof(Resources.Navigation).GetProperties(System.Reflection.BindingFlags.Static | System.Reflection.BindingFlags.Public).Length - 2);
	}
}
