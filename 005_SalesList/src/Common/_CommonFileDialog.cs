/*
 * Wraps the WinForms save and open dialogs so callers get a DialogResult back and receive the
 * chosen path through a ref parameter. Both methods open in the user's desktop folder. Both write
 * the ref argument only when the user confirms with OK, so on cancel the caller's previous string
 * is left as it was.
 */
using System;
using System.Windows.Forms;

namespace Common
{
    /// <summary>
    /// ファイルダイアログ共通処理
    /// </summary>
    public class _CommonFileDialog
    {
        /// <summary>
        /// 保存ファイルダイアログ表示処理
        /// </summary>
        /// <param name="FileName">選択されたファイル名</param>
        /// <param name="newFileName">初期ファイル名</param>
        /// <param name="Filter">フィルタ</param>
        /// <returns>ダイアログの結果</returns>
        public static DialogResult showSaveFileDialog(ref string FileName, string newFileName, string Filter)
        {
            SaveFileDialog dialog = new SaveFileDialog();
            dialog.FileName = newFileName;
            // The desktop path is looked up on every call, so each dialog opens there no matter
            // where the previous dialog was closed.
            dialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory);
            dialog.Filter = Filter;
            dialog.FilterIndex = 1;
            dialog.Title = "保存先のファイルを選択してください";
            // RestoreDirectory puts the process's current directory back after the dialog closes,
            // so the user's browsing does not shift relative paths used elsewhere.
            dialog.RestoreDirectory = true;
            dialog.OverwritePrompt = true;
            dialog.CheckPathExists = true;
            DialogResult result = dialog.ShowDialog();
            if (result == DialogResult.OK)
            {
                FileName = dialog.FileName;
            }
            return result;
        }

        /// <summary>
        /// 読込ファイルダイアログ表示処理
        /// </summary>
        /// <param name="FileName">選択されたファイル名</param>
        /// <returns>ダイアログの結果</returns>
        public static DialogResult showLoadFileDialog(ref string FileName)
        {
            OpenFileDialog dialog = new OpenFileDialog();
            dialog.FileName = string.Empty;
            dialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory);
            dialog.Filter = "Excelファイル(*.xls)|*.xls;";
            dialog.FilterIndex = 2;
            dialog.Title = "開くファイルを選択してください";
            dialog.RestoreDirectory = true;
            dialog.CheckFileExists = true;
            dialog.CheckPathExists = true;
            DialogResult result = dialog.ShowDialog();
            if (result == DialogResult.OK)
            {
                FileName = dialog.FileName;
            }
            return result;
        }
    }
}
