/*
 * Runs FormatProvider through string.Format: a signed hour suffix shifts a DateTime before
 * formatting, a sign without hours throws, and plain format strings match the argument's own
 * ToString.
 */
using System;
using CYNOTEC.Framework;
using Xunit;

namespace CYNOTEC.Framework.Tests
{
    public class FormatProviderTests
    {
        private static readonly DateTime TwoOClock = new DateTime(2026, 12, 15, 2, 0, 0);

        [Fact]
        public void HourOffsetShiftsTheDate()
        {
            // "s" is culture-invariant, so the day before shows as well as the hour.
            Assert.Equal("2026-12-14T23:00:00", string.Format(new FormatProvider(), "{0:s-3}", TwoOClock));
        }

        [Fact]
        public void OffsetWithoutHoursThrows()
        {
            // "d+" has a sign but no hour count, so it fails instead of falling back to plain "d".
            Assert.Throws<FormatException>(() => string.Format(new FormatProvider(), "{0:d+}", TwoOClock));
        }

        [Fact]
        public void FormatWithoutOffsetReachesTheArgument()
        {
            Assert.Equal(1234.5.ToString("N2"), string.Format(new FormatProvider(), "{0:N2}", 1234.5));
            Assert.Equal(TwoOClock.ToString("d"), string.Format(new FormatProvider(), "{0:d}", TwoOClock));
        }
    }
}
