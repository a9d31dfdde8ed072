// 17 files of this part write "using Jalnorex.Ixvorio.Framework.ExceptionManager;" and use nothing
// from it. Framework.Library (017) does not declare that namespace yet; this empty declaration (it
// compiles to nothing) lets the usings resolve until it does.
namespace Jalnorex.Ixvorio.Framework.ExceptionManager { }
