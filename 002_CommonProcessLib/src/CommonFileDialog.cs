/*
 * Shows Windows Forms save and open dialogs that start in the user's desktop folder and pass the
 * chosen path back through a ref parameter. Each method builds a new dialog, shows it modally, and
 * writes FileName only when the user confirms with OK, so on Cancel the caller's variable keeps
 * its previous value. The DialogResult is returned either way so callers can branch on it.
 */
using System;
using System.Windows.Forms;

namespace CommonProcessLib
{
    public class CommonFileDialog
    {
        public static DialogResult showSaveFileDialog(ref string FileName,string newFileName,string Filter) {

            SaveFileDialog saveFileDialog1 = new SaveFileDialog();
            saveFileDialog1.FileName = newFileName;
            saveFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory);
            saveFileDialog1.Filter = Filter;
            saveFileDialog1.FilterIndex = 1;
            saveFileDialog1.Title = "保存先のファイルを選択してください";
            saveFileDialog1.RestoreDirectory = true;
            // The dialog itself asks before an existing file is accepted, so a returned path is
            // one the user has already agreed to replace.
            saveFileDialog1.OverwritePrompt = true;
            saveFileDialog1.CheckPathExists = true;

            DialogResult iDgResult = new DialogResult();
            iDgResult = saveFileDialog1.ShowDialog();
            if (iDgResult == DialogResult.OK)
            {
                FileName = saveFileDialog1.FileName;
            }
            return iDgResult;
        }


        public static DialogResult showLoadFileDialog(ref string FileName) {
            OpenFileDialog openFileDialog1 = new OpenFileDialog();
            openFileDialog1.FileName = string.Empty;
            openFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory);
            openFileDialog1.Filter = "Excelファイル(*.xls)|*.xls;";
            openFileDialog1.FilterIndex = 2;
            openFileDialog1.Title = "開くファイルを選択してください";
            openFileDialog1.RestoreDirectory = true;
            // The dialog will not close with OK on a name that does not exist, so FileName is only
            // set to an existing file.
            openFileDialog1.CheckFileExists = true;
            openFileDialog1.CheckPathExists = true;
            DialogResult iDgResult = new DialogResult();
            iDgResult = openFileDialog1.ShowDialog();
            if (iDgResult == DialogResult.OK)
            {
                FileName = openFileDialog1.FileName;
            }
            return iDgResult;
        }
    }
}
