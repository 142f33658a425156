/*
 * Checks that Generate.GeneratePassword returns the expected eight-character value for one fixed
 * input string.
 */
using Xunit;

namespace RandomPassword.Tests
{
	public class GenerateTests
	{
		[Fact]
		public void GeneratePasswordIsTheFirstEightCharactersOfTheBase64Sha1OfTheUtf32Prefix()
		{
			// base64(sha1(utf-32le("20261215ADMIN")))[:8], computed with Python's hashlib
			Assert.Equal("HtKsXl00", Generate.GeneratePassword("20261215ADMIN"));
		}
	}
}
