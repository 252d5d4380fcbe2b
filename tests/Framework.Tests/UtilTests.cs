/*
 * Checks the static helpers in NumberUtils, StringUtils, AppUtils and DateUtils against fixed
 * inputs and expected results, setting the invariant culture where output depends on culture. The
 * assembly attribute runs every test class in this assembly one after another.
 */
using System.Globalization;
using System.IO;
using System.Threading;
using VALRIVIA.Framework.Util;
using Xunit;

// WinForms under Mono is not safe to drive from several threads at once.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Framework.Tests
{
    public class UtilTests
    {
        [Fact]
        public void RoundHarfRoundsHalvesAwayFromZero()
        {
            // Halves round away from zero for both signs. 2.675 is stored as a double just below
            // 2.675, yet 2.68 is expected, so the halfway case follows the decimal digits.
            Assert.Equal(3.0, NumberUtils.RoundHarf(2.5, 0));
            Assert.Equal(-3.0, NumberUtils.RoundHarf(-2.5, 0));
            Assert.Equal(2.68, NumberUtils.RoundHarf(2.675, 2));
            Assert.Equal(1.23, NumberUtils.RoundHarf(1.234, 2));
        }

        [Fact]
        public void IncrementStringCarriesTrailingDigits()
        {
            // Trailing digits are incremented as a number with carry, "09" to "10" and "99" to
            // "100". Input without trailing digits, including empty input, gets "1" appended.
            Assert.Equal("A10", StringUtils.IncrementString("A09"));
            Assert.Equal("A100", StringUtils.IncrementString("A99"));
            Assert.Equal("Copy1", StringUtils.IncrementString("Copy"));
            Assert.Equal("1", StringUtils.IncrementString(""));
        }

        [Fact]
        public void ToLocalizeFormatsSignedAndDecimalNumbers()
        {
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
            // -1.5 is parsed as a double and formatted with "0.00", giving "-1.50".
            Assert.Equal("-1.50", StringUtils.ToLocalize(typeof(double), "-1.5", "0.00"));
            Assert.Equal("2.5", StringUtils.ToLocalize("2.5"));
            // more digits than a float holds
            Assert.Equal("12345678.9", StringUtils.ToLocalize("12345678.9"));
            // ToGlobalize is expected to return the same nine significant digits unchanged.
            Assert.Equal("12345678.9", StringUtils.ToGlobalize("12345678.9"));
        }

        [Fact]
        public void AppUtilsReadsAppSettingsAndAppPath()
        {
            // An existing key returns its stored string, and a missing key returns null.
            Assert.Equal(@"config\settings.xml", AppUtils.GetAppSetting("Settings"));
            Assert.Null(AppUtils.GetAppSetting("NoSuchKey"));

            string path = AppUtils.GetAppPath();
            // The path comes without a trailing separator and names the folder that holds
            // VALRIVIA.Framework.dll.
            Assert.False(path.EndsWith(Path.DirectorySeparatorChar.ToString()));
            Assert.True(File.Exists(Path.Combine(path, "VALRIVIA.Framework.dll")));
        }

        [Fact]
        public void DateUtilsNormalisesDates()
        {
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
            // A slash-separated year/month/day string counts as standard and a month-name date
            // does not. ToShortDateString gives the invariant MM/dd/yyyy form and returns
            // unparsable input unchanged.
            Assert.True(DateUtils.IsInStandardDateFormat("2009/01/31"));
            Assert.False(DateUtils.IsInStandardDateFormat("Jan 31 2009"));
            Assert.Equal("01/31/2009", DateUtils.ToShortDateString("Jan 31 2009"));
            Assert.Equal("no date", DateUtils.ToShortDateString("no date"));
        }
    }
}
