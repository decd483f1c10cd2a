/*
 * Picks the directory that files of one kind are stored under: the image subfolder, the production
 * subfolder, or the data directory itself. Each public Check method sends its own type to
 * CheckPath, which tests for the folder with Directory.Exists. If that folder is missing,
 * CheckPath falls back to the base path, then to the NAS path, and finally to C:\. The directory
 * it settles on is stored in registPath and read back through GetRegistPath, so a Check method has
 * to run before the property holds a value.
 */
using System;
using System.IO;

namespace ProcessDirective.Check
{
    public class PathCheck
    {
        /// <summary>
        /// The result of a check. TYPE_SELECT means the preferred folder was missing and a fallback
        /// directory was used instead. TYPE_NAS is never returned by the shown code.
        /// </summary>
        public enum RETURN_CHECK_TYPE : int
        {
            TYPE_IMAGE = 0,
            TYPE_PRODUCTION,
            TYPE_DATADIRECTORY,
            TYPE_NAS,
            TYPE_SELECT,
            TYPE_C_DRIVE
        }

        /// <summary>
        /// Tells CheckPath which folder to look for. Its values line up with the first three
        /// RETURN_CHECK_TYPE values, but the two enums are never cast into each other.
        /// </summary>
        private enum CHECK_TYPE : int
        {
            TYPE_IMAGE = 0, 
            TYPE_PRODUCTION, 
            TYPE_DATADIRECTORY
        }

        /// <summary>
        /// Subfolder names that are joined onto path with a backslash.
        /// </summary>
        private static string IMAGE_PATH = "image";
        private static string PRODUCTION_PATH = "production";
        /// <summary>
        /// The last fallback, used when neither path nor nas exists.
        /// </summary>
        private static string C_DRIVE_PATH = @"C:\";
        private string path; //確認するパス
        /// <summary>
        /// Set only inside CheckPath, so it stays null until one of the Check methods has been
        /// called.
        /// </summary>
        private string registPath; // 戻り値
        private string nas = string.Empty; //NAS

        public PathCheck(string path, string nas)
        {
            this.nas = nas;
            this.path = path;
        }

        /// <summary>
        /// With this constructor path and nas are the same, so the path fallback and the NAS
        /// fallback test the same directory.
        /// </summary>
        public PathCheck(string nas)
        {
            this.nas = nas;
            path = nas;
        }

        /// <summary>
        /// 
        /// </summary>
        /// <exception cref="System.Exception" />
        public RETURN_CHECK_TYPE CheckPathForDataDirectory()
        {
            try
            {
                // Each public Check method only picks the CHECK_TYPE. All of the lookup logic is
                // in CheckPath.
                RETURN_CHECK_TYPE type = this.CheckPath(CHECK_TYPE.TYPE_DATADIRECTORY);
                return type;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 
        /// </summary>
        /// <exception cref="System.Exception" />
        public RETURN_CHECK_TYPE CheckPathForProduction()
        {
            try
            {
                RETURN_CHECK_TYPE type = this.CheckPath(CHECK_TYPE.TYPE_PRODUCTION);
                return type;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 
        /// </summary>
        /// <exception cref="System.Exception" />
        public RETURN_CHECK_TYPE CheckPathForImage()
        {
            try
            {
                RETURN_CHECK_TYPE type = this.CheckPath(CHECK_TYPE.TYPE_IMAGE);
                return type;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// パス
        /// </summary>
        public string GetRegistPath
        {
            // Returns the directory chosen by the most recent CheckPath call on this instance, or
            // null if no check has been made.
            get
            {
                return this.registPath;
            }
        }

        /// <summary>
        /// パスチェック
        /// </summary>
        /// <param name="type">ファイルのタイプが格納されている</param>
        /// <returns></returns>
        private RETURN_CHECK_TYPE CheckPath(CHECK_TYPE type)
        {
            
            string checkPath = null;
            bool exists = false;
            try
            {
                switch (type)
                {
                    // 受注画像
                    case CHECK_TYPE.TYPE_IMAGE:
                        // For example, path "D:\data" gives "D:\data\image". If that folder
                        // exists, it is stored and TYPE_IMAGE is returned.
                        checkPath = string.Format(@"{0}\{1}", path , IMAGE_PATH);
                        exists = Directory.Exists(checkPath);

                        if (exists)
                        {
                            this.registPath = checkPath;
                            return RETURN_CHECK_TYPE.TYPE_IMAGE;
                        }
                        // A missing subfolder does not fail the check. Control leaves the switch
                        // and continues with the shared path-then-NAS fallback below.
                        break;

                    // 受注生産帳票
                    case CHECK_TYPE.TYPE_PRODUCTION:
                        checkPath = string.Format(@"{0}\{1}", path, PRODUCTION_PATH);
                        exists = Directory.Exists(checkPath);

                        if (exists)
                        {
                            this.registPath = checkPath;
                            return RETURN_CHECK_TYPE.TYPE_PRODUCTION;
                        }
                        break;

                    // 指示書DATADirectory 製品画像
                    default:
                        // DataDirectory
                        checkPath = path;
                        // For a data directory the base path is itself the target, so finding it
                        // returns TYPE_DATADIRECTORY and not TYPE_SELECT.
                        exists = Directory.Exists(checkPath);

                        if (exists)
                        {
                            this.registPath = checkPath;
                            return RETURN_CHECK_TYPE.TYPE_DATADIRECTORY;
                        }
                        else if (!Directory.Exists(nas))
                        {
                            // Base path and NAS are both missing, so the shared fallback is
                            // skipped and C:\ is returned at once. If only the NAS exists, the
                            // break leads to the fallback, which tests path again, fails, and
                            // returns the NAS as TYPE_SELECT.
                            this.registPath = C_DRIVE_PATH;
                            return RETURN_CHECK_TYPE.TYPE_C_DRIVE;
                        }
                        break;
                }

                // DataDirectory
                checkPath = path;
                exists = Directory.Exists(checkPath);

                if (exists)
                {
                    this.registPath = checkPath;
                    return RETURN_CHECK_TYPE.TYPE_SELECT;
                }

                // NAS
                checkPath = nas;
                exists = Directory.Exists(checkPath);
                if (exists)
                {
                    this.registPath = checkPath;
                    return RETURN_CHECK_TYPE.TYPE_SELECT;
                }
                else
                {
                    // Neither path nor nas exists, so the fixed drive root is used.
                    this.registPath = C_DRIVE_PATH;
                    return RETURN_CHECK_TYPE.TYPE_C_DRIVE;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
    }
}
