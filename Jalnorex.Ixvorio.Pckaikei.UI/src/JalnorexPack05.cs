// frmPckaikeiMasterParamMapping.AutoEntry.cs imports the namespace Jalnorex.Pack05 and uses nothing from it;
// this declares the namespace so that the import resolves.
namespace Jalnorex.Pack05
{
}
