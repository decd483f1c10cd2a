/*
 * Static helpers over System.IO for copying, existence checks, deletion and directory listing.
 * Each one rejects a null or empty path up front with false or null instead of an exception, and
 * otherwise calls the framework directly. They report failures differently: Delete turns IO and
 * permission errors into false, GetFiles turns a missing directory into null, and other exceptions
 * go back to the caller.
 */
using System;
using System.IO;


namespace CommonProcessLib.Control.Operation
{
    /// <summary>
    /// ファイル操作クラス
    /// </summary>
    public class FileOperation
    {
        /// <summary>
        /// ファイルのコピー
        /// </summary>
        /// <param name="OriginFilePath">元ファイルパス</param>
        /// <param name="CopyFilePath">コピーパス</param>
        /// <param name="FileName">ファイル名</param>
        /// <param name="IsOverWrite">上書き可能か否か</param>
        /// <returns>true:成功 flase:失敗</returns>
        public static bool Copy(string OriginFilePath, string CopyFilePath, string FileName, bool IsOverWrite)
        {
            try
            {

                // Any of the three arguments being null or empty gives false before the file
                // system is touched.
                if (string.IsNullOrEmpty(OriginFilePath) || string.IsNullOrEmpty(CopyFilePath) || string.IsNullOrEmpty(FileName))
                {
                    return false;
                }

                //ファイルの存在確認
                bool isExist;
                isExist = File.Exists(OriginFilePath);
                if (isExist == false)
                {
                    return false;
                }

                // Creating the target folder first lets a copy into a directory that does not
                // exist yet succeed; CreateDirectory also creates any missing parent folders.
                if (!(Directory.Exists(CopyFilePath)))
                {
                    Directory.CreateDirectory(CopyFilePath);
                }

                // The destination is CopyFilePath joined with FileName, e.g. "C:\out" and "a.xls"
                // give "C:\out\a.xls"; with IsOverWrite false an existing destination makes
                // File.Copy throw, and that exception reaches the caller instead of a false
                // result.
                File.Copy(OriginFilePath, Path.Combine(CopyFilePath, FileName), IsOverWrite);

                return true;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 存在チェック処理
        /// </summary>
        /// <param name="FilePath">ファイルのフルパス</param>
        /// <returns>true:存在する，false：存在しない</returns>
        public static bool CheckFile(string FilePath)
        {
            try
            {
                if (String.IsNullOrEmpty(FilePath))
                {
                    return false;
                }

                bool isExist;
                isExist = File.Exists(FilePath);
                return isExist;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// ファイルの削除
        /// </summary>
        /// <param name="FilePath">ファイルのフルパス</param>
        /// <returns>true:成功 flase:失敗</returns>
        public static bool Delete(string FilePath)
        {
            try
            {
                if (String.IsNullOrEmpty(FilePath))
                {
                    return false;
                }

                // File.Delete does not throw when the file is already absent, so deleting a
                // missing file still returns true.
                File.Delete(FilePath);
                
                return true;
            }
            catch (IOException)
            {
                return false;
            }
            catch (UnauthorizedAccessException)
            {
                return false;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// ディレクトリ中のファイル検索
        /// </summary>
        /// <param name="FilePath">ファイルのフルパス</param>
        /// <returns>true:成功 flase:失敗</returns>
        public static string[] GetFiles(string FilePath)
        {
            try
            {
                if (String.IsNullOrEmpty(FilePath))
                {
                    return null;
                }

                // Only files directly inside the folder are listed, as full paths; subfolders are
                // not searched.
                string[] files = Directory.GetFiles(FilePath);
                return files;

            }
            catch (DirectoryNotFoundException)
            {
                // A missing directory gives null, the same as an empty path, so callers must check
                // for null before iterating.
                return null;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
    }
}
