/*
 * Tells whether a string contains any of a fixed set of symbols: & ~ " ' > < / : * ? \ |. Callers
 * can use it to reject a name before it becomes part of a program directory path.
 */
using System;

namespace ProcessDirective.Check
{
    public class DataCheck
    {
        /// <summary>
        /// rogramのディレクトリに普通に入力できる記号が含まれている場合はtraを返す
        /// </summary>
        /// <exception cref="System.Exception" />
        public static bool IsProgramCheck(string target)
        {
            try
            {
                bool isUsePath = false;
                // Any single hit among the twelve symbols is enough, so "a/b" and "x?" both give
                // true, while "" gives false. A null target throws at the first IndexOf, and the
                // catch rethrows that exception.
                if (target.IndexOf("&") != -1 || target.IndexOf("~") != -1 || target.IndexOf("\"") != -1 ||
                    target.IndexOf("'") != -1 || target.IndexOf(">") != -1 || target.IndexOf("<") != -1 || target.IndexOf("/") != -1
                    || target.IndexOf(":") != -1 || target.IndexOf("*") != -1 || target.IndexOf("?") != -1 || target.IndexOf(@"\") != -1 || target.IndexOf("|") != -1
                    )
                {
                    isUsePath = true;
                }
                else
                {
                    isUsePath = false;
                }
                return isUsePath;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
    }
}
