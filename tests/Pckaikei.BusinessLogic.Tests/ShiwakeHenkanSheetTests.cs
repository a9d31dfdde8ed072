/*
 * Checks that the conversion form's row delete finds its row by the value in the TargetRow column
 * rather than by position. It binds a three-row table to the form's private sheet through
 * reflection and invokes the private DeleteTargetRow with key "1". It then checks that one row was
 * deleted, two remain and "C" now sits in cell [0, 1].
 */
using System.Data;
using System.Reflection;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Pckaikei.UI;
using Xunit;

namespace Pckaikei.BusinessLogic.Tests
{
    /// <summary>仕訳データ変換画面のシート: Shift+F8 は隠し列 TargetRow の値で行を探して削除します。</summary>
    public class ShiwakeHenkanSheetTests
    {
        [Fact]
        public void RowDeleteFindsTheRowByItsTargetRowKey()
        {
            DataTable data = new DataTable();
            data.Columns.Add("摘要", typeof(string));
            data.Columns.Add("TargetRow", typeof(int));
            // Each row's TargetRow is the row count before it is added, so A, B and C get keys 0,
            // 1 and 2, and key "1" names B.
            foreach (string text in new[] { "A", "B", "C" }) data.Rows.Add(text, data.Rows.Count);
            using (frmPckaikeiShiwakeHenkanBatch form = new frmPckaikeiShiwakeHenkanBatch())
            {
                const BindingFlags Own = BindingFlags.Instance | BindingFlags.NonPublic;
                // The sheet field and the delete method are non-public, so reflection with
                // instance and non-public flags reaches them.
                JalnorexSheetEx sheet = (JalnorexSheetEx)typeof(frmPckaikeiShiwakeHenkanBatch).GetField("shtHenkanData", Own).GetValue(form);
                sheet.DataSource = data;
                object deleted = typeof(frmPckaikeiShiwakeHenkanBatch).GetMethod("DeleteTargetRow", Own).Invoke(form, new object[] { sheet, "1" });
                Assert.Equal(1, deleted);
                Assert.Equal(2, sheet.MaxRows);
                Assert.Equal("C", sheet[0, 1].Value);
            }
        }
    }
}
