/*
 * Turns a prefix into an eight-character string by hashing its UTF-32 bytes with SHA-1 and
 * Base64-encoding the hash, so equal prefixes give equal results.
 */
using System;

namespace RandomPassword
{
	public class Generate
    {

		public static string GeneratePassword(String prefix)
		{
			var hasher = System.Security.Cryptography.SHA1.Create();
			var inputBytes = System.Text.Encoding.UTF32.GetBytes(prefix);
			var hash = hasher.ComputeHash (inputBytes);
			var base64Result = System.Convert.ToBase64String(hash);
			// The 20-byte hash always encodes to 28 Base64 characters, so taking the first eight
			// never runs past the end.
			base64Result = base64Result.Substring (0, 8);

			return base64Result;

		}

    }
}
