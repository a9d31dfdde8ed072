namespace Jalnorex.Ixvorio.Pckaikei.UI
{
    public partial class PckaikeiFreeeApi
    {
        /// <summary>
        /// The service's address: with appSettings "FreeeUrl" set (one base that serves the paths of both
        /// the sign-in and the API host, e.g. stubs/WebServices' /freee), its scheme and host are replaced
        /// by that base; without it the address stays as the code names it.
        /// </summary>
        internal static string Url(string address)
        {
            string baseUrl = System.Configuration.ConfigurationManager.AppSettings["FreeeUrl"];
            return string.IsNullOrEmpty(baseUrl) ? address : baseUrl.TrimEnd('/') + address.Substring(address.IndexOf('/', "https://".Length));
        }
    }
}
