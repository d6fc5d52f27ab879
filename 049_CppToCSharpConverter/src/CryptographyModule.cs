/*
 * Encrypts and decrypts strings with Rijndael, using a key and IV derived from a password by
 * Rfc2898DeriveBytes. Initialize must run first: it builds the algorithm and a decryptor that
 * Decrypt reuses, while Encrypt creates a new encryptor on each call. Ciphertext travels as
 * base-64 text, and Clear clears the algorithm object.
 */
using System;
using System.Linq;
using System.Text;

using Math = System.Math;

internal static class CryptographyModule
{
	/// <summary>
	/// The salt is the ASCII encoding of a constant string, so a given password always derives the
	/// same key and IV.
	/// </summary>
	private static byte[] salt = System.Text.Encoding.ASCII.GetBytes("SALT_PLACEHOLDER");
	private static System.Security.Cryptography.RijndaelManaged rijndael;
	private static System.Security.Cryptography.ICryptoTransform decryptor;
	internal static void Initialize(string password)
	{
		// Null or empty input throws ArgumentNullException, here and in Encrypt and Decrypt.
		if (String.IsNullOrEmpty(password))
		{
			throw new ArgumentNullException("empty parameter");
		} //end if
		System.Security.Cryptography.Rfc2898DeriveBytes key = new System.Security.Cryptography.Rfc2898DeriveBytes(password, salt);
		rijndael = new System.Security.Cryptography.RijndaelManaged();
		// The key is read before the IV from the same derivation stream, so swapping the two calls
		// would change both values. Each size is the algorithm's bit size divided by 8.
		rijndael.Key = key.GetBytes(rijndael.KeySize / 8);
		rijndael.IV = key.GetBytes(rijndael.BlockSize / 8);
		decryptor = rijndael.CreateDecryptor(rijndael.Key, rijndael.IV);
	} //end sub
	internal static void Clear()
	{
		if (rijndael != null)
		{
			rijndael.Clear();
		}
	}
	internal static string Encrypt(string plainText)
	{
		if (String.IsNullOrEmpty(plainText))
		{
			throw new ArgumentNullException("empty parameter");
		} //end if
		string strOut = null;
		
		// rijndael stays null until Initialize runs, so Encrypt cannot run before it.
		System.Security.Cryptography.ICryptoTransform encryptor = rijndael.CreateEncryptor(rijndael.Key, rijndael.IV);

		using (System.IO.MemoryStream msEncrypt = new System.IO.MemoryStream())
		{
			using (System.Security.Cryptography.CryptoStream csEncrypt = new System.Security.Cryptography.CryptoStream(msEncrypt, encryptor, System.Security.Cryptography.CryptoStreamMode.Write))
			{
				using (System.IO.StreamWriter swEncrypt = new System.IO.StreamWriter(csEncrypt))
				{
					swEncrypt.Write(plainText);
				}
			}
			// The CryptoStream has been disposed by this point, which writes the final padded
			// block, so the array holds the complete ciphertext.
			strOut = Convert.ToBase64String(msEncrypt.ToArray());
		}

		//Return the result as base 64 string
		return strOut;
	}
	internal static string Decrypt(string encryptedText)
	{
		if (String.IsNullOrEmpty(encryptedText))
		{
			throw new ArgumentNullException("empty parameter");
		} //end if
		string strOut = null;

		//initialize streams
		byte[] decodedByteArray = Convert.FromBase64String(encryptedText);

		using (System.IO.MemoryStream memoryStream = new System.IO.MemoryStream(decodedByteArray))
		{
			using (System.Security.Cryptography.CryptoStream cryptoStreamDecrypt = new System.Security.Cryptography.CryptoStream(memoryStream, decryptor, System.Security.Cryptography.CryptoStreamMode.Read))
			{
				using (System.IO.StreamReader streamReaderDecrypt = new System.IO.StreamReader(cryptoStreamDecrypt))
				{
					strOut = streamReaderDecrypt.ReadToEnd();
				}
			}
		}

		//and return
		return strOut;
	}
}
