/*
 * Framework data holder that adds one settable DataTable property, JigyoshoList, for passing that
 * table between screens and logic.
 */
using System.Data;
using System.Security.AccessControl;
using Jalnorex.Ixvorio.Framework.Data;
using Jalnorex.Ixvorio.Framework.UI;
using Jalnorex.Ixvorio.Framework.UI.ServiceGateway;
using Jalnorex.Ixvorio.Framework.Library.Attribute;

namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    [ClassVersion("10.1.0")]
    public class PckaikeiFreeeJigyoshoDataHolder : DataHolder
    {
        /// <summary>
        /// 事業所リスト
        /// </summary>
        public DataTable JigyoshoList { get; set; }
    }

}
