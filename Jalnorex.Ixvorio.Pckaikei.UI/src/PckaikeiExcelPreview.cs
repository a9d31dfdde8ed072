/*
 * Prepares a grid sheet's data for an Excel preview and tears the preview down when the workbook
 * closes. SetOutPutData must run first: it keeps the grid and a trimmed copy of its bound table.
 * SetValue then reads that grid into a value array, and SetRowColor and SetTextColor write colors
 * into the worksheet held in the sheet field. Validate checks Excel, the folder and the file
 * before a preview. When the workbook closes, the collected COM objects are released, the F6
 * delegate is called with true and the copied table is dropped.
 */
using System;
using System.IO;
using System.Collections;
using System.Runtime.InteropServices;
using System.Threading;
using GrapeCity.Win.ElTabelle;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Framework.Library;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
using Jalnorex.Ixvorio.Pckaikei.Data;

using SysDiag = System.Diagnostics;
using System.Security.Principal;
using System.Runtime.InteropServices.ComTypes;
using System.Data;


namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    /// <summary>
    /// Excelプレビュー
    /// </summary>
    [ClassVersion("1.2.0")]
    public partial class PckaikeiExcelPreview
    {

        /// <summary>
        /// プレビューできる最大行数
        /// </summary>
        private const int MaxRows = 65535;
        
        #region 定数

        /// <summary>
        ///  エラー行の表示色
        /// </summary>
        private const int ColorIndex_HasErrorRow = 38;

        /// <summary> 
        /// 文字色
        /// </summary>
        private const int ColorIndex_RedText = 3;
        /// <summary>
        /// Excel ColorIndex values. SetRowColor fills whole rows with ColorIndex_HasErrorRow.
        /// SetTextColor uses the red index for cells whose fore color is exactly Red and the blue
        /// index for any other non-default color.
        /// </summary>
        private const int ColorIndex_BlueText = 5;

        #endregion

        #region フィールド

        /// <summary>
        /// Excel automation objects shared by these methods. SetRowColor and SetTextColor need
        /// sheet to be set, and the close handler calls Quit on excel.
        /// </summary>
        private Excel.Application excel = null;
        private Excel.Workbooks books = null;
        private Excel.Workbook book = null;
        private Excel.Sheets sheets = null;
        private Excel.Worksheet sheet = null;

        /// <summary>
        /// Holds COM objects to be released together by ReleaseAllObject. The close handler
        /// releases every entry and then clears the list, so a later preview starts with it empty.
        /// </summary>
        ArrayList comList = new ArrayList();        // 不要なCOMオブジェクトのリスト

        private readonly GrapeCity.Win.ElTabelle.Position OffSet = new GrapeCity.Win.ElTabelle.Position(0, 1);

        /// <summary>
        /// Starts true and is set false only when Validate passes all three of its checks.
        /// </summary>
        private bool hasError = true;
        private string filePath = null;
        private string titleName = null;
        /// <summary>
        /// Cleared by the close handler; IsOpen exposes it.
        /// </summary>
        private bool isOpen = false; //プレビュー表示されているか

        /// <summary>
        /// 印刷（取込）プレビューを表示するウィンドウ
        /// </summary>
        
        private JalnorexSheetEx jalnorexSheet;

        /// <summary>
        /// 印刷（取込）プレビュー用のデータ
        /// </summary>
        /// <remarks> プレビュー対象のデータをコピーして使用する為の領域 </remarks>
        private DataTable datasource;

        #endregion


        #region delegate

        /// <summary>
        /// Backing delegate for OnChangeF6KeyEnable. The constructor assigns it directly and the
        /// close handler invokes it with true.
        /// </summary>
        private PckaikeiShiwakeChangeF6KeyEnableEventHandler changeF6KeyEnable = null;
        private event PckaikeiShiwakeChangeF6KeyEnableEventHandler OnChangeF6KeyEnable
        {
            // Lock-free add: read the current delegate, build a combined one, and swap it in only
            // if the field still holds what was read. If another thread changed the field
            // meanwhile, CompareExchange returns that newer value and the loop retries with it.
            add
            {
                PckaikeiShiwakeChangeF6KeyEnableEventHandler current = changeF6KeyEnable;
                PckaikeiShiwakeChangeF6KeyEnableEventHandler original;
                do
                {
                    original = current;
                    PckaikeiShiwakeChangeF6KeyEnableEventHandler combined = (PckaikeiShiwakeChangeF6KeyEnableEventHandler)
                        System.Delegate.Combine(original, value);
                    current = System.Threading.Interlocked.CompareExchange
                        <PckaikeiShiwakeChangeF6KeyEnableEventHandler>(ref changeF6KeyEnable, combined, original);
                } while (current != original);
            }
            // Mirrors add using Delegate.Remove, with the same compare-and-retry loop, so a
            // concurrent add or remove is not lost.
            remove
            {
                PckaikeiShiwakeChangeF6KeyEnableEventHandler current = changeF6KeyEnable;
                PckaikeiShiwakeChangeF6KeyEnableEventHandler original;
                do
                {
                    original = current;
                    PckaikeiShiwakeChangeF6KeyEnableEventHandler removed = (PckaikeiShiwakeChangeF6KeyEnableEventHandler)
                        System.Delegate.Remove(original, value);
                    current = System.Threading.Interlocked.CompareExchange
                        <PckaikeiShiwakeChangeF6KeyEnableEventHandler>(ref changeF6KeyEnable, removed, original);
                } while (current != original);
            }
        }

        #endregion

        #region プロパティ

        /// <summary>
        /// プレビュー表示が行われているか
        /// </summary>
        public bool IsOpen
        {
            get { return this.isOpen; }
        }

        #endregion

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="filePath"></param>
        public PckaikeiExcelPreview(string filePath, string titleName,
            PckaikeiShiwakeChangeF6KeyEnableEventHandler ChangeF6KeyEnable)
        {
            // The third argument becomes the initial F6 delegate directly, without going through
            // the event accessors.
            this.filePath = filePath;
            this.titleName = titleName;
            this.changeF6KeyEnable = ChangeF6KeyEnable;
           
        }

        /// <summary>
        ///  仕訳入力検索の　出力データをセットする
        /// </summary>
        /// <param name="jalnorexSheet"></param>
        /// <returns></returns>
        public bool SetOutPutData(JalnorexSheetEx jalnorexSheet)
        {
            // エクセルシートのデータを参照用のデータにコピーしておく

            //エクセルデータを保持
            this.jalnorexSheet = jalnorexSheet;

            //印刷、取込のプレビューで無加工でプレビューを表示されて、TargetRow列が表示されていた不具合対処
            datasource = ((DataTable)this.jalnorexSheet.DataSource).Copy();

            // The table was copied above, so removing the TargetRow column and trimming rows leave
            // the grid's own bound table unchanged. IndexOf returns -1 when the column is absent,
            // so such tables pass through as they are. DataSource must be a DataTable for the
            // cast.
            if (datasource.Columns.IndexOf("TargetRow") != -1)
            {
                // 印刷用のため不要な列を削除
                datasource.Columns.Remove("TargetRow");
            }

            // Tables over MaxRows are cut from the bottom down to exactly MaxRows and false is
            // returned, so the caller can tell the preview is partial. For example, 70000 rows
            // lose the last 4465 and 65535 remain. At or under the limit nothing is removed and
            // true is returned.
            if (datasource.Rows.Count > PckaikeiExcelPreview.MaxRows)
            {
                while (datasource.Rows.Count > MaxRows)
                {
                    // プレビューできるレイアウトで切るために行が65535行行以下になるまで、下もの行を削る
                    datasource.Rows.RemoveAt(datasource.Rows.Count - 1);
                }

                return false;
            }

            return true;
        }

        /// <summary>
        /// EXCELフォームに値を設定する
        /// </summary>
        /// <param name="rowIndex">行番号</param>
        /// <param name="columnIndex">列番号</param>
        /// <param name="val">ExcelFormに設定する値</param>
        private void SetValue(int rowIndex, int columnIndex, ref Array val)
        {
            try
            {
                // The grid indexer takes the column first, while the target array takes the row
                // first. So grid cell (column 2, row 5) lands at val[5, 2].
                val.SetValue(this.jalnorexSheet[columnIndex, rowIndex].Value, rowIndex, columnIndex);

                // Only cells whose fore color differs from WindowText get a font color in the
                // worksheet, and that step needs the sheet field set.
                if (jalnorexSheet[columnIndex, rowIndex].ForeColor != System.Drawing.SystemColors.WindowText)
                {
                    SetTextColor(jalnorexSheet[columnIndex, rowIndex], rowIndex, columnIndex);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Excelの行の色を設定する
        /// </summary>
        /// <param name="rowIndex"></param>
        private void SetRowColor(int rowIndex)
        {
            // For example, data row 0 lands on worksheet row 2; Rows selects the entire worksheet
            // row, not just the used cells.
            Excel.Range ExcelRange = null;

            try
            {
                // Excelの行は1から始まるのと、タイトル行が1行あるため、rowに+2する。
                ExcelRange = (Excel.Range)sheet.Rows[rowIndex + 2, Type.Missing];

                ExcelRange.Interior.ColorIndex = ColorIndex_HasErrorRow;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                // Released in finally, so the Range COM reference is dropped even when setting the
                // color throws.
                ReleaseObject(ExcelRange);
            }
        }

        /// <summary>Excelのプレビュー用文字色の変更を行う
        /// 
        /// </summary>
        /// <param name="cell"></param>
        /// <param name="rowIndex"></param>
        /// <param name="columnIndex"></param>
        private void SetTextColor(Cell cell, int rowIndex, int columnIndex)
        {
            // For example, grid cell row 3, column 0 is colored at worksheet row 5, column 1.
            Excel.Range ExcelRange = null;

            try
            {
                // Excelの行は1から始まるのと、タイトル行が1行あるため、rowに+2する。
                // Excelの列は1から始まるので、columnに+1する。
                ExcelRange = (Excel.Range)sheet.Cells[rowIndex + 2, columnIndex + 1];

                // プレビュー用文字色の設定
                if (cell.ForeColor == System.Drawing.Color.Red)
                {
                    // Only an exact Red fore color maps to the red index. Because SetValue already
                    // filters out WindowText, any other color reaching here gets the blue index.
                    ExcelRange.Font.ColorIndex = ColorIndex_RedText;
                }
                else
                {
                    ExcelRange.Font.ColorIndex = ColorIndex_BlueText;
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                // Same release in finally as SetRowColor.
                ReleaseObject(ExcelRange);
            }
        }

        /// <summary>
        /// プレビュー表示前のチェック処理
        /// </summary>
        /// <returns></returns>
        public bool Validate()
        {
            // Excelがインストールされているかのチェック
            if (!ExcelInstalled())
            {
                // The checks run in order and stop at the first failure, each logging its own
                // error message: first Excel availability, then the folder of filePath, then the
                // file itself.
                PckaikeiLog.Instance.WriteLog(
                    LogLevel.ERROR,
                    PckaikeiMessage.Message("E019"));
                return false;
            }
            // 出力先フォルダの存在チェック
            if (!System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(this.filePath)))
            {
                PckaikeiLog.Instance.WriteLog(
                    LogLevel.ERROR,
                    PckaikeiMessage.Message("E020"));
                return false;
            }
            // 出力ファイルの存在チェック
            if (!System.IO.File.Exists(this.filePath))
            {
                PckaikeiLog.Instance.WriteLog(
                    LogLevel.ERROR,
                    PckaikeiMessage.Message("E021"));
                return false;
            }
            // Reached only when all three checks pass; a failed Validate leaves hasError as it
            // was.
            this.hasError = false;

            return true;

        }

        /// <summary>
        /// EXCELで使用した全オブジェクトを開放
        /// </summary>
        private void ReleaseAllObject()
        {
            // Releases each collected object but leaves it in the list; the close handler clears
            // comList afterwards.
            foreach (object obj in comList)
            {
                ReleaseObject(obj);
            }
        }

        /// <summary>
        /// EXCELで使用したCOMオブジェクトを開放
        /// </summary>
        /// <param name="obj">開放する対象（オブジェクト</param>
        private void ReleaseObject(object obj)
        {
            // Null objects and objects that are not COM wrappers are skipped. ReleaseComObject
            // decrements the runtime wrapper's reference count.
            if (obj != null && Marshal.IsComObject(obj))
            {
                Marshal.ReleaseComObject(obj);
                obj = null;
            }
        }

        /// <summary>
        /// Excelのプレビュクローズ処理
        /// </summary>
        /// <param name="Wb"></param>
        /// <param name="Cancel"></param>
        private void excel_WorkbookBeforeClose(Excel.Workbook Wb, ref bool Cancel)
        {
            // Excelの開放
            this.excel.Quit();

            // EXCELで使用したオブジェクトを開放
            ReleaseAllObject();

            // ＧＣ呼び出し
            GC.Collect();

            // Once Excel has quit, re-enables the F6 key through the delegate passed to the
            // constructor.
            changeF6KeyEnable(true);

            // Clearing comList and dropping the copied table lets a later SetOutPutData start
            // over. Cancel is never set, so the close goes ahead.
            comList.Clear();
            this.datasource.Dispose();
            this.datasource = null;

            // IsOpen reports false from here on.
            isOpen = false;
          
        }
    }
}
