/*
 * Computes 32-bit byte-sum checksums. The buffer version returns the negated sum, while the file
 * version returns the plain sum, so the two differ for the same bytes.
 */
using System;
using System.IO;

namespace httpClient
{
/*******************************************************
* Checksum calculation for data buffers and files.
******************************************************/
	class Errordetection
	{
		/// <summary>
		/// len must not exceed bData.Length; the sum wraps modulo 2^32.
		/// </summary>
		public UInt32 checksum32 (byte[] bData, int len) {
			UInt32 checksum = 0;
			for(int i=0; i<len; i++) {
				checksum +=bData[i];
			}
			// Bitwise NOT plus one is two's-complement negation: bytes 1, 2, 3 sum to 6 and give
			// 0xFFFFFFFA.
			checksum = ~checksum;         
			checksum++;         
			return (checksum);
		}
		public UInt32 checksum32 (string fileName) {
			UInt32 checksum = 0;
			FileInfo fi = null;
			try {
				 fi = new System.IO.FileInfo(fileName);
			}catch(System.Exception e) {
				throw e;
			}
			FileStream fs = null;
			try {
				fs = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
			}catch(System.Exception e) {
				throw e;
			}
			byte[] data = new byte[4096];
			UInt32 n = 0;
			UInt32 totalRead = 0;
			UInt32 i = 0;
			// The loop stops once the bytes read reach the length reported by FileInfo, at most
			// 4096 per pass.
			while((ulong)totalRead < (ulong)fi.Length)
			{
				 n = (UInt32)fs.Read(data, 0, data.Length);
				 totalRead = totalRead + n;
				 for(i=0; i<n; i++) {
					checksum +=data[i];
				}
			}
			fs.Close();
			fs = null;
			return checksum;
		}
	}
}
