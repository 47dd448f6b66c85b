/*
 * Checks StrParse's token loop on one line, then its position-based helpers on the same line. The
 * helpers use positions counted from 1.
 */
namespace MigV2.Tests
{
    using System.Collections.Generic;
    using Xunit;

    public class StrParseTest
    {
        public StrParseTest()
        {
            MigV2Server.Registration.RegisterAll();
        }

        [Fact]
        public void SplitsALineAtTheTokenSeparatorsAndTheTrash()
        {
            StrParse parser = new StrParse();
            string line = "SELECT (Id, Name) FROM  T", trash = " ()";
            parser.GetTokenReset(ref line, ref trash);
            List<string> tokens = new List<string>();
            bool more = parser.AnyMore();
            ETokenType comma = ETokenType.ETokenComma;
            // GetToken sets more to false with the last token. The double space before T yields no
            // empty token.
            while (more)
                tokens.Add(parser.GetToken(ref more, ref comma));
            Assert.Equal(new[] { "SELECT", "Id", "Name", "FROM", "T" }, tokens);
            Assert.False(parser.AnyMore());

            int position = 1, next = 0, length = 0;
            ETokenType space = ETokenType.EtokenSpace;
            Assert.Equal("SELECT", parser.GetTokenText(ref line, ref position, ref next, ref length, ref space));
            Assert.Equal(8, next);
            // "SELECT" runs from position 1 to 6, so the length is 6 and next skips the space at 7
            // to reach 8.
            Assert.Equal(6, length);
            // With comma as the separator, the text from 8 keeps the "(" and stops at the comma at
            // 11, and position moves past it to 12.
            Assert.Equal("(Id", parser.GetText(ref line, ref next, ref position, ref length, ref comma));
            Assert.Equal(12, position);

            string these = "( ";
            Assert.True(parser.IsAnyOfThese(ref next, ref line, ref these));
            int start = 1;
            // Scanning from 1, the first "(" or space is the space at 7.
            Assert.Equal(7, parser.FindAnyOfThese(ref start, ref line, ref these));
            start = 7;
            // From 7, the space and the "(" at 8 are in the set, so the first other character is
            // at 9.
            Assert.Equal(9, parser.FindNotAnyOfThese(ref start, ref line, ref these));
        }
    }
}
