/*
 * Runs the journal export through PckaikeiFreeeApi with a stored refresh token. It lists the first
 * company and requests a CSV of one month's journals. It checks that the status reads uploaded,
 * then downloads the CSV and splits it into lines. The first field of each line must be the
 * header, then the two entry dates.
 */
using System;
using Jalnorex.Ixvorio.Pckaikei.UI;
using Xunit;

namespace Pckaikei.BusinessLogic.Tests
{
    /// <summary>The freee import without the screen: PckaikeiFreeeApi against the freee stand-in (App.config FreeeUrl).</summary>
    public class FreeeApiTests
    {
        [Fact]
        public void StoredRefreshTokenGivesTheJournalCsvOfThePeriodAndIsReplaced()
        {
            PckaikeiFreeeApi api = new PckaikeiFreeeApi("app", "secret", "urn:ietf:wg:oauth:2.0:oob") { RefreshToken = "rt-standin-office01" };
            int company = api.GetCompanies().companies[0].id;
            PckaikeiFreeeApiData.RequestCsv request = api.RequestCsv(company, "csv", "2026-04-01", "2026-04-30");
            Assert.Equal("uploaded", api.ConfirmCsvStatus(request.journals.id, company).journals.status);
            string[] lines = api.DownloadCsv(request.journals.id, company).csv_data.Split(new[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries);
            Assert.Equal(new[] { "取引日", "2026/04/01", "2026/04/15" }, Array.ConvertAll(lines, l => l.Split(',')[0]));
            // After these calls the token has been replaced: the new one starts with the stored
            // value followed by a dot.
            Assert.StartsWith("rt-standin-office01.", api.RefreshToken);
        }
    }
}
