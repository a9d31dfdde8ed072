/*
 * Prints the Komonsaki parent/child list in pages of 40 lines. OutputEdit opens the form once per
 * page, and EditDataSet fills it starting at TotalRowCnt, the count of items already printed.
 * Paging stops when TotalRowCnt equals the item count. With no items one empty page is still
 * printed, and exactly 40 items give a single page.
 */
using Jalnorex.Ixvorio.Common.Data;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
using Jalnorex.Ixvorio.Framework.Report.Engine;

namespace Jalnorex.Ixvorio.Common.Report
{
	[ClassVersion("10.0.1")]
	public class CmmOyakoListEdit : EditBase
	{
		private int TotalRowCnt;

		public CmmOyakoListEdit()
		{
			TotalRowCnt = 0;
		}

		public override void OutputEdit(EngineBase report, OutputInfoItem info)
		{
			// Stays false between FormOpen and FormClose of a page, so finally calls FormClose
			// only when a page failed before closing its own form.
			bool formClosed = true;
			CmmOyakoKmnListData cmmOyakoKmnListData = (CmmOyakoKmnListData)info.Customize;
			int pageNo = 1;
			try
			{
				TotalRowCnt = 0;
				do
				{
					report.SubSystemID = "Cmm";
					report.SubSystemVersion = 0;
					report.FormOpen("CmmOyakoList", true);
					formClosed = false;
					report.LayerSet("A,B");
					this.PositionSetting(report, info);
					report.Text("ShoriNendo", cmmOyakoKmnListData.ShoriNendo);
					report.Text("PageNo", pageNo);
					pageNo = checked(pageNo + 1);
					this.EditDataSet(report, info);
					report.FormClose();
					formClosed = true;
				}
				while (TotalRowCnt != cmmOyakoKmnListData.KomonsakiID.Length);
			}
			finally
			{
				if (!formClosed)
				{
					report.FormClose();
				}
			}
		}

		private void EditDataSet(EngineBase report, OutputInfoItem info)
		{
			int line = 1;
			int clearLine = 1;
			checked
			{
				// Blanks and hides all 40 slots first, so slots after the last item on the final
				// page show nothing.
				do
				{
					report.Text("KomonnsakiID_" + clearLine.ToString().PadLeft(2, '0'), string.Empty);
					report.Text("KomonnsakiName_" + clearLine.ToString().PadLeft(2, '0'), string.Empty);
					report.Visible("ChildMark_" + clearLine.ToString().PadLeft(2, '0'), false);
					report.Visible("Ln_" + clearLine.ToString().PadLeft(2, '0'), false);
					clearLine++;
				}
				while (clearLine <= 40);
				CmmOyakoKmnListData cmmOyakoKmnListData = (CmmOyakoKmnListData)info.Customize;
				int i = TotalRowCnt;
				while (i <= cmmOyakoKmnListData.KomonsakiID.Length - 1)
				{
					report.Text("KomonnsakiID_" + line.ToString().PadLeft(2, '0'), cmmOyakoKmnListData.KomonsakiID[i]);
					// ParentChildKbn 0 prints the name plainly, and 1 shows the child mark and
					// indents the name by five spaces. Any other value leaves the name empty and
					// the mark hidden.
					if (cmmOyakoKmnListData.ParentChildKbn[i] == 0)
					{
						report.Visible("ChildMark_" + line.ToString().PadLeft(2, '0'), false);
						report.Text("KomonnsakiName_" + line.ToString().PadLeft(2, '0'), cmmOyakoKmnListData.KomonsakiName[i]);
					}
					else if (cmmOyakoKmnListData.ParentChildKbn[i] == 1)
					{
						report.Visible("ChildMark_" + line.ToString().PadLeft(2, '0'), true);
						report.Text("ChildMark_" + line.ToString().PadLeft(2, '0'), "  ∟ ");
						report.Text("KomonnsakiName_" + line.ToString().PadLeft(2, '0'), "     " + cmmOyakoKmnListData.KomonsakiName[i]);
					}
					report.Visible("Ln_" + line.ToString().PadLeft(2, '0'), cmmOyakoKmnListData.LineKbn[i] != 0);
					line++;
					// Slot 40 is filled, so 40 is added and the loop exits before i++, because the
					// next page restarts from TotalRowCnt. For example, 85 items print as 40, 40
					// and 5.
					if (line == 41)
					{
						TotalRowCnt = TotalRowCnt + line - 1;
						break;
					}
					i++;
				}
				if (line < 41)
				{
					TotalRowCnt = TotalRowCnt + line - 1;
				}
			}
		}
	}
}
