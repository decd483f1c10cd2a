using System;
using System.Text;

namespace CommonProcessLib.Process
{
    /// <summary>
    /// Byte-based string cutting helpers. All lengths and positions are counted in Shift_JIS bytes,
    /// not in characters.
    /// </summary>
    public class StringOperation
    {

        private static string ENCODINGTYPE = "Shift_JIS";

        /// <summary>
        /// 左よりバイト指定。
        /// 
        /// １．対象文字列のバイトサイズが指定されたバイトサイズを超えており、最後の１文字がマルチバイト文字だった場合は、そこを最後の文字とするような文字列を返す。
        /// ２．バイト数の指定がマイナスの場合、または文字列の切り出しに失敗した場合は ArgumentOutOfRangeException 例外を返す。
        /// </summary>
        /// <param name="aTarget">対象文字列</param>
        /// <param name="ByteSize">切り出すバイトのサイズ</param>
        /// <returns>バイトサイズで切り出した文字列</returns>
        /// <exception cref="System.ArgumentOutOfRangeException">ByteSize にはゼロ以上の数値を指定してください。</exception>
        /// <exception cref="System.ArgumentOutOfRangeException">文字列の切り出し処理に失敗しました。対象文字列 , 切り出し開始バイト , 切り出しバイト数 を確認してください。</exception>
        public static String LeftByte(String aTarget, int ByteSize)
        {
            // Starts as the input so that a string that already fits is returned unchanged.
            String Ret = aTarget;

            if(ByteSize < 0)
            {
                System.ArgumentOutOfRangeException e = new System.ArgumentOutOfRangeException();

                throw e;
            }

            //対象文字列のバイト数が指定バイト数以下だったら、そのまま返す。
            if(GetByteCount(aTarget) > ByteSize)
            {
                // Cuts from byte 1. Example: LeftByte("あいう", 4) has 6 bytes, so bytes 1..4 give
                // "あい".
                Ret = MidByte(aTarget, 1, ByteSize);

                //取得した文字列が指定バイト数を超えている場合は最後の一文字を削る
                if(GetByteCount(Ret) > ByteSize)
                {
                    // If the cut result still encodes to more than ByteSize bytes, the last
                    // character is dropped so the result stays within the limit.
                    Ret = Ret.Substring(0, Ret.Length - 1);
                }
            }

            return Ret;
        }

        /// <summary>
        /// 中間よりバイト指定。
        /// 指定したバイト位置以降の文字列を返す。
        /// </summary>
        /// <param name="target">対象文字列</param>
        /// <param name="StartValue">切り出し開始バイト</param>
        /// <returns>指定したバイトサイズ以降の文字列(全角文字列切り分け対策付き)</returns>
        public static String MidByte(String target, int StartValue )
        {
            //切り出し文字列位置(引数バイトから最後まで)を取得し切り出し開始位置と残文字列数を求める。
            System.Text.Encoding encoding = System.Text.Encoding.GetEncoding(ENCODINGTYPE);
            byte[] tmp = encoding.GetBytes(target);

            // StartValue is 1-based, so the array index is StartValue - 1. Example: ("abcde", 3)
            // reads index 2 for 3 bytes and gives "cde".
            return encoding.GetString(tmp, StartValue - 1, (tmp.Length - StartValue) + 1);
        }

        /// <summary>
        /// 中間よりバイト指定。
        /// 
        /// １．指定位置より始まる指定バイト長さの文字列を返す。
        /// ２．バイト数の指定がマイナスの場合、または文字列の切り出しに失敗した場合は ArgumentOutOfRangeException 例外を返す。
        /// </summary>
        /// <param name="aTarget">対象文字列</param>
        /// <param name="StartValue">切り出し開始バイト</param>
        /// <param name="ByteSize">切り出すバイトのサイズ</param>
        /// <returns>バイトサイズで切り出した文字列</returns>
        /// <exception cref="System.ArgumentOutOfRangeException">ByteSize にはゼロ以上の数値を指定してください。</exception>
        /// <exception cref="System.ArgumentOutOfRangeException">文字列の切り出し処理に失敗しました。対象文字列 , 切り出し開始バイト , 切り出しバイト数 を確認してください。</exception>
        public static String MidByte(String aTarget, int StartValue, int ByteSize)
        {
            String Ret = aTarget;

            // Positions are 1-based, so zero and below are rejected.
            if(StartValue <= 0)
            {
                System.ArgumentOutOfRangeException e = new System.ArgumentOutOfRangeException();

                throw e;
            }
            if (ByteSize < 0)
            {
                System.ArgumentOutOfRangeException e = new System.ArgumentOutOfRangeException();

                throw e;
            }

            //先頭から切り出し、対象文字列のバイト数が指定バイト数以下の場合は、何もしない。
            if (StartValue > 1 || GetByteCount(aTarget) > ByteSize)
            {
                System.Text.Encoding encoding = System.Text.Encoding.GetEncoding(ENCODINGTYPE);
                byte[] tmp = encoding.GetBytes(aTarget);

                // A cut that lands inside a two-byte character is decoded by the encoding, not by
                // this method.
                Ret = encoding.GetString(tmp, StartValue - 1, Math.Min(ByteSize, tmp.Length - (StartValue - 1)));
            }

            return Ret;
        }

        /// <summary>
        /// 右よりバイト指定。
        /// 
        /// 対象文字列の右からバイトサイズ以内の文字を返す。
        /// </summary>
        /// <param name="target">対象文字列</param>
        /// <param name="ByteSize">切り出しバイトサイズ</param>
        /// <returns>バイトサイズで切り出した文字列(全角文字列切り分け対策付き)</returns>
        public static String RightByte(String target, int ByteSize)
        {
            //切り出し文字列位置(引数範囲から最後まで)を取得
            System.Text.Encoding encoding = System.Text.Encoding.GetEncoding(ENCODINGTYPE);
            byte[] tmp = encoding.GetBytes(target);

            // Takes the last ByteSize bytes. Example: ("abcde", 2) reads index 3 for 2 bytes and
            // gives "de"; a shorter text is returned whole.
            int size = Math.Min(ByteSize, tmp.Length);
            return encoding.GetString(tmp, tmp.Length - size, size);
        }

        /// <summary>
        /// バイト数を取得する。
        /// 
        /// 対象文字列のバイト数を返す。
        /// ただし、取得対象がnull または 空文字 の場合、バイト数 = 0 とする。
        /// </summary>
        /// <param name="aTarget">対象文字列</param>
        /// <returns>対象文字列のバイト数</returns>
        public static Int32 GetByteCount(String aTarget)
        {
            // Null and empty both count as 0 bytes, so callers can pass null to the cutting
            // methods' length checks.
            if (String.IsNullOrEmpty(aTarget))
            {
                return 0;
            }
            
            return System.Text.Encoding.GetEncoding(ENCODINGTYPE).GetByteCount(aTarget);
        }
    }
}
