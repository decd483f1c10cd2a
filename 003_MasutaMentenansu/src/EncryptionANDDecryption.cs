/*
 * Reversibly scrambles ASCII text by adding a repeating key character code to each byte, then
 * writes the result as lowercase hex. Decryption parses the hex and subtracts the same codes. Null
 * or empty input gives an empty string both ways.
 */
using System;
using System.Linq;
using System.Text;
using System.Security.Cryptography;
using CommonProcessLib;
using System.Windows.Forms;
namespace MasutaMentenansu
{
    //共通の暗号化と復号クラス
    public class EncryptionANDDecryption
    {
        /// <summary>
        /// The character codes here are cycled by byte index as shifts, so both directions must use
        /// the same value.
        /// </summary>
        private const string keyCode = "KEY_HERE";

        //文字列を暗号化する
        public static string EncryptText(string str)
        {
            new DESCryptoServiceProvider();

            if (string.IsNullOrEmpty(str))
            {
                return string.Empty;
            }

            // Characters outside ASCII become '?' here and cannot round-trip.
            byte[] byte_string = Encoding.ASCII.GetBytes(str);

            int i;
            for (i = 0; i < byte_string.Length; i++)
            {
                int j = (int)byte_string[i];
                j = j + (int)keyCode[i % keyCode.Length];
                // The cast keeps the low eight bits: 200 plus a code of 100 gives 300, stored as
                // 44.
                byte_string[i] = (byte)j;

            }


            string str1 = ToHexString(byte_string);

            return str1.ToString();

        }

        //文字列を復号化する
        public static string DecryptText(string str)
        {
            new DESCryptoServiceProvider();

            if (string.IsNullOrEmpty(str))
            {
                return string.Empty;
            }


                byte[] byte_string = FromHexString(str);

                int i;
                for (i = 0; i < byte_string.Length; i++)
                {
                    int j = (int)byte_string[i];
                    j = j - (int)keyCode[i % keyCode.Length];
                    // Subtraction wraps the same way, undoing the encryption shift.
                    byte_string[i] = (byte)j;

                }

                string str1 = Encoding.ASCII.GetString(byte_string);


            return str1;
        }

        //byte型の配列を文字列に変換する
        public static string ToHexString(byte[] data)
        {
            StringBuilder sb = new StringBuilder(data.Length * 2);
            foreach (byte b in data)
            {
                // Pads so that 10 yields "0a", not "a", keeping the two-digit width FromHexString
                // reads.
                if (b < 16)
                {
                    sb.Append('0');
                }
                sb.Append(Convert.ToString(b, 16));
            }
            return sb.ToString();
        }

        //文字列ををbyte型の配列に変換する
        public static byte[] FromHexString(string str)
        {
            // バイト長を計算
            int bytesLength = str.Length / 2;
            // An odd-length string loses its last character, and a non-hex pair makes
            // Convert.ToByte throw.
            byte[] bytes = new byte[bytesLength];
            StringBuilder sb = new StringBuilder(bytesLength);
            int j = 0;

            for (int i = 0; i < bytesLength; ++i)
            {
                bytes[i] = Convert.ToByte(str.Substring(j, 2), 16);
                j += 2;
            }

            return bytes;

        }
    }
}
