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
			bool flag = true;
			CmmOyakoKmnListData cmmOyakoKmnListData = (CmmOyakoKmnListData)info.Customize;
			int num = 1;
			try
			{
				TotalRowCnt = 0;
				do
				{
					report.SubSystemID = "Cmm";
					report.SubSystemVersion = 0;
					report.FormOpen("CmmOyakoList", true);
					flag = false;
					report.LayerSet("A,B");
					this.PositionSetting(report, info);
					report.Text("ShoriNendo", cmmOyakoKmnListData.ShoriNendo);
					report.Text("PageNo", num);
					num = checked(num + 1);
					this.EditDataSet(report, info);
					report.FormClose();
					flag = true;
				}
				while (TotalRowCnt != cmmOyakoKmnListData.KomonsakiID.Length);
			}
			finally
			{
				if (!flag)
				{
					report.FormClose();
				}
			}
		}

		private void EditDataSet(EngineBase report, OutputInfoItem info)
		{
			int num = 1;
			int num2 = 1;
			checked
			{
				do
				{
					report.Text("KomonnsakiID_" + num2.ToString().PadLeft(2, '0'), string.Empty);
					report.Text("KomonnsakiName_" + num2.ToString().PadLeft(2, '0'), string.Empty);
					report.Visible("ChildMark_" + num2.ToString().PadLeft(2, '0'), false);
					report.Visible("Ln_" + num2.ToString().PadLeft(2, '0'), false);
					num2++;
				}
				while (num2 <= 40);
				CmmOyakoKmnListData cmmOyakoKmnListData = (CmmOyakoKmnListData)info.Customize;
				int num3 = TotalRowCnt;
				int num4 = cmmOyakoKmnListData.KomonsakiID.Length - 1;
				int i = num3;
				while (i <= num4)
				{
					report.Text("KomonnsakiID_" + num.ToString().PadLeft(2, '0'), cmmOyakoKmnListData.KomonsakiID[i]);
					if (cmmOyakoKmnListData.ParentChildKbn[i] == 0)
					{
						report.Visible("ChildMark_" + num.ToString().PadLeft(2, '0'), false);
						report.Text("KomonnsakiName_" + num.ToString().PadLeft(2, '0'), cmmOyakoKmnListData.KomonsakiName[i]);
					}
					else if (cmmOyakoKmnListData.ParentChildKbn[i] == 1)
					{
						report.Visible("ChildMark_" + num.ToString().PadLeft(2, '0'), true);
						report.Text("ChildMark_" + num.ToString().PadLeft(2, '0'), "  ∟ ");
						report.Text("KomonnsakiName_" + num.ToString().PadLeft(2, '0'), "     " + cmmOyakoKmnListData.KomonsakiName[i]);
					}
					report.Visible("Ln_" + num.ToString().PadLeft(2, '0'), cmmOyakoKmnListData.LineKbn[i] != 0);
					num++;
					if (num == 41)
					{
						TotalRowCnt = TotalRowCnt + num - 1;
						break;
					}
					i++;
				}
				if (num < 41)
				{
					TotalRowCnt = TotalRowCnt + num - 1;
				}
			}
		}
	}
}
