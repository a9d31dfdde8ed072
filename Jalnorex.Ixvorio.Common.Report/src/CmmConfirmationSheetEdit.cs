/*
 * Fills the Excel confirmation sheet for one user with the header from the user and the first
 * office row, the account block, a subsystem list that grows by inserted rows and a Komonsaki list
 * that grows by copied rows. It then sets the print area and, when the list is long, a page break.
 * SetMeisai2 stores the number of inserted rows in addRowNumber. SetMeisai3 and the print-area
 * arithmetic must therefore run after it, on the same instance.
 */
using System.Data;
using ExcelCreator;
using Jalnorex.Ixvorio.Common.Data;
using Jalnorex.Ixvorio.Framework.Library.Attribute;
using Jalnorex.Ixvorio.Framework.Report.Engine;

namespace Jalnorex.Ixvorio.Common.Report
{
	[ClassVersion("2.70.0")]
	public class CmmConfirmationSheetEdit : EditBase
	{
		private const string Form = "CmmUserConfirmation";

		private const string SubSystemTableName = "SubSystemPermission";

		private const string SubSystemNameColumn = "SubSystemName";

		private const string KomonsakiTableName = "KomonsakiPermission";

		private const string KomonsakiIDColumn = "KomonsakiID";

		private const string KomonsakiNameColumn = "KomonsakiName";

		private int addRowNumber;

		public CmmConfirmationSheetEdit()
			: base()
		{
			addRowNumber = 0;
		}

		public override void OutputEdit(EngineBase report, OutputInfoItem info)
		{
			try
			{
				CmmConfirmationSheetResultData cmmConfirmationSheetResultData = (CmmConfirmationSheetResultData)info.Customize;
				report.FormOpen(Form, true);
				// The cast needs the Excel engine. Because it sits inside try, a failing cast
				// still reaches FormClose.
				XlsCreator xlsCreator = ((EngineExcel)report).xlsCreator;
				xlsCreator.Cell("A54").Break = false;
				SetHeader(report, cmmConfirmationSheetResultData, xlsCreator);
				SetMeisai1(report, cmmConfirmationSheetResultData, xlsCreator);
				SetMeisai2(report, cmmConfirmationSheetResultData, xlsCreator);
				SetMeisai3(report, cmmConfirmationSheetResultData, xlsCreator);
				checked
				{
					// For K Komonsaki rows the last-row argument is 53 + addRowNumber + K − 2, one
					// below the 1-based row of the last list line. For example, 3 subsystems
					// (addRowNumber 2) and 4 rows give 57, and the list ends on row 58.
					xlsCreator.PrintArea(0, 0, 42, 53 + addRowNumber + cmmConfirmationSheetResultData.KomonsakiPermissionData.Tables[KomonsakiTableName].Rows.Count - 2);
					// Five or more Komonsaki rows break the page at row 50 + addRowNumber, so 3
					// subsystems put the break at A52.
					if (5 <= cmmConfirmationSheetResultData.KomonsakiPermissionData.Tables[KomonsakiTableName].Rows.Count)
					{
						xlsCreator.Cell("A" + (50 + addRowNumber).ToString()).Break = true;
					}
				}
			}
			finally
			{
				report.FormClose();
			}
		}

		private void SetHeader(EngineBase report, CmmConfirmationSheetResultData customInfo, XlsCreator xls)
		{
			xls.Cell("**UserName").Value = customInfo.UserInfoData.UserName;
			xls.Cell("**JimushoName").Value = customInfo.JimushoInfoData.M_CmmJimushoInfo[0].JimushoName;
			xls.Cell("**ZipCode").Value = customInfo.JimushoInfoData.M_CmmJimushoInfo[0].ZipCode;
			xls.Cell("**Address1").Value = customInfo.JimushoInfoData.M_CmmJimushoInfo[0].Address1;
			xls.Cell("**Address2").Value = customInfo.JimushoInfoData.M_CmmJimushoInfo[0].Address2;
			xls.Cell("**Tel").Value = customInfo.JimushoInfoData.M_CmmJimushoInfo[0].Tel;
		}

		private void SetMeisai1(EngineBase report, CmmConfirmationSheetResultData customInfo, XlsCreator xls)
		{
			xls.Cell("**WindowsAccount").Value = customInfo.UserInfoData.WindowsAccount;
			xls.Cell("**WindowsPassword").Value = customInfo.UserInfoData.WindowsPassword;
			xls.Cell("**UserID").Value = customInfo.UserInfoData.UserID;
			xls.Cell("**Password").Value = customInfo.UserInfoData.Password;
		}

		private void SetMeisai2(EngineBase report, CmmConfirmationSheetResultData customInfo, XlsCreator xls)
		{
			int index = 0;
			double rowHeight = xls.Cell("A48").RowHeight2;
			// Row 48 already holds the first slot, so count − 1 rows are added, capped at 5. No
			// name or 1 name adds none, 3 names add 2, and 7 or more add 5.
			addRowNumber = customInfo.SubSystemPermissionData.Tables[SubSystemTableName].Rows.Count < 7 ? System.Math.Max(customInfo.SubSystemPermissionData.Tables[SubSystemTableName].Rows.Count - 1, 0) : 5;
			xls.RowInsert(48, addRowNumber);
			checked
			{
				for (int i = 1; i <= addRowNumber; i++)
				{
					xls.Cell("E48:W48").Copy("E" + (48 + i).ToString());
					xls.Cell("A" + (48 + i).ToString()).RowHeight2 = rowHeight;
				}
				foreach (DataRow row in customInfo.SubSystemPermissionData.Tables[SubSystemTableName].Rows)
				{
					// The first six names go down column E from row 48 and later ones go down
					// column W from row 48, so index 6 lands in W48.
					if (index < 6)
					{
						xls.Cell("E" + (48 + index).ToString()).Value = row[SubSystemNameColumn];
					}
					else
					{
						xls.Cell("W" + (48 + index - 6).ToString()).Value = row[SubSystemNameColumn];
					}
					index++;
				}
			}
		}

		private void SetMeisai3(EngineBase report, CmmConfirmationSheetResultData customInfo, XlsCreator xls)
		{
			int index = 0;
			double rowHeight = xls.Cell("A" + checked(53 + addRowNumber).ToString()).RowHeight2;
			foreach (DataRow row in customInfo.KomonsakiPermissionData.Tables[KomonsakiTableName].Rows)
			{
				// The first name fills the template row itself. Each later one first copies E:AI
				// of the template row to its own row and gives it the same height.
				if (index != 0)
				{
					checked
					{
						xls.Cell("E" + (53 + addRowNumber) + ":AI" + (53 + addRowNumber)).Copy("E" + (53 + addRowNumber + index).ToString());
						xls.Cell("A" + (53 + addRowNumber + index).ToString()).RowHeight2 = rowHeight;
					}
				}
				checked
				{
					xls.Cell("F" + (53 + addRowNumber + index).ToString()).Value = row[KomonsakiIDColumn];
					xls.Cell("P" + (53 + addRowNumber + index).ToString()).Value = row[KomonsakiNameColumn];
					index++;
				}
			}
		}
	}
}
