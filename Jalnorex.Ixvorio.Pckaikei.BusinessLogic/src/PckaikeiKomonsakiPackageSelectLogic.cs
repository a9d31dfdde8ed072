/*
 * Reads and maintains which accounting package a Komonsaki uses, with every call going to a new
 * PckaikeiKomonsakiPackageDac. Only SelectKomonsakiPckaikei shapes the result; the other methods
 * pass their arguments through and return the Dac's answer unchanged.
 */
using System.Data;

using Jalnorex.Ixvorio.Framework.BusinessLogic;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.Library;

using Jalnorex.Ixvorio.Pckaikei.DataAccess;

namespace Jalnorex.Ixvorio.Pckaikei.BusinessLogic
{
    /// <summary>
    /// 顧問先が使う会計パッケージ(M_CmmPckaikeiKomonsakiPackage)のビジネスロジックです。
    /// </summary>
    public class PckaikeiKomonsakiPackageSelectLogic : BusinessLogicBase
    {
        /// <summary>顧問先のパッケージIDを返します。未設定なら0です。</summary>
        public int SelectKomonsakiPckaikei(UserContextData userContext)
        {
            DataTable table = new PckaikeiKomonsakiPackageDac().SelectKomonsakiPackage(userContext).Tables[0];
            // Only the first returned row counts, and any further rows are ignored.
            return table.Rows.Count == 0 ? 0 : NullReplace.NInt(table.Rows[0]["PackageID"]);
        }

        public void InsertKomonsakiPckaikeiPackageID(UserContextData userContext, int packageID)
        {
            new PckaikeiKomonsakiPackageDac().InsertKomonsakiPckaikeiPackageID(userContext, packageID);
        }

        public void UpdateKomonsakiPckaikeiPackageID(UserContextData userContext, int packageID)
        {
            new PckaikeiKomonsakiPackageDac().UpdateKomonsakiPckaikeiPackageID(userContext, packageID);
        }

        public void DeletePackageInfo(UserContextData userContext, int packageID)
        {
            new PckaikeiKomonsakiPackageDac().DeletePackageInfo(userContext, packageID);
        }

        public bool CheckKomonsakiPckaikeiPackageID(UserContextData userContext)
        {
            return new PckaikeiKomonsakiPackageDac().CheckKomonsakiPckaikeiPackageID(userContext);
        }

        public bool IsUsePackage(UserContextData userContext, int packageID)
        {
            return new PckaikeiKomonsakiPackageDac().IsUsePackage(userContext, packageID);
        }
    }
}
