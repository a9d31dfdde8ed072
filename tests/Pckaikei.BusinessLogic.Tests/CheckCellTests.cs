using System.Reflection;
using System.Windows.Forms;
using GrapeCity.Win.ElTabelle;
using GrapeCity.Win.ElTabelle.Editors;
using Xunit;

namespace Pckaikei.BusinessLogic.Tests
{
    /// <summary>The setting dialogs' fixed-value check cells (GrapeCity stand-in under Mono's grid).</summary>
    public class CheckCellTests
    {
        [Fact]
        public void EachClickOnACheckCellIsToldAtOnce()
        {
            Sheet sheet = new Sheet { MaxColumns = 2, MaxRows = 1 };
            sheet.Columns[0].Editor = new CheckBoxEditor();
            sheet[0, 0].Value = 0;
            string told = "";
            sheet.CellNotify += (s, e) => { if (e.Name == CellNotifyEvents.CheckBoxCheckStateChanged) told += sheet[0, 0].Value; };
            DataGridView grid = (DataGridView)sheet.Controls[0];
            grid.CurrentCell = grid.Rows[0].Cells[0];
            MethodInfo contentClick = typeof(DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance | BindingFlags.NonPublic);
            for (int i = 0; i < 3; i++) contentClick.Invoke(grid, new object[] { new DataGridViewCellEventArgs(0, 0) });
            Assert.Equal("101", told);
            Assert.Equal(1, sheet[0, 0].Value);
        }
    }
}
