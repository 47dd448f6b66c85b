// Part of the stand-in MigV2 COM server: the token parser. It splits a line at the separators
// that an ETokenType names, and skips the Trash characters that GetTokenReset was given.
// Positions are numbered from 1, as in Visual Basic; 0 means none.
namespace MigV2Server
{
    using MigV2;

    public sealed class StrParse : _StrParse
    {
        private string line = "";

        private string trash = " ()";

        private int position = 1;

        internal static string Separators(ETokenType token)
        {
            switch (token)
            {
                case ETokenType.EtokenSpace: return " ";
                case ETokenType.ETokenComma: return ",";
                case ETokenType.ETokenParenLeft: return "(";
                case ETokenType.ETokenParenRight: return ")";
                case ETokenType.ETokenSpaceAndParen: return " ()";
                default: return " ,()";
            }
        }

        public void GetTokenReset(ref string theLine, ref string Trash)
        {
            this.line = theLine ?? "";
            this.trash = Trash ?? "";
            this.position = 1;
        }

        public string GetToken(ref bool bMore, ref ETokenType EToken)
        {
            string separators = Separators(EToken) + this.trash;
            int start = this.FindNotAnyOfThese(ref this.position, ref this.line, ref separators);
            int end = start == 0 ? 0 : this.FindAnyOfThese(ref start, ref this.line, ref separators);
            if (end == 0)
                end = this.line.Length + 1;
            string token = start == 0 ? "" : this.line.Substring(start - 1, end - start);
            this.position = end;
            bMore = this.FindNotAnyOfThese(ref this.position, ref this.line, ref separators) > 0;
            return token;
        }

        public bool IsAnyOfThese(ref int StartPos, ref string SourceStr, ref string These)
        {
            return StartPos >= 1 && StartPos <= SourceStr.Length && These.IndexOf(SourceStr[StartPos - 1]) >= 0;
        }

        public int FindNotAnyOfThese(ref int StartPos, ref string SourceStr, ref string These)
        {
            for (int i = System.Math.Max(StartPos, 1); i <= SourceStr.Length; i++)
                if (!this.IsAnyOfThese(ref i, ref SourceStr, ref These))
                    return i;
            return 0;
        }

        public int FindAnyOfThese(ref int StartPos, ref string SourceStr, ref string These)
        {
            for (int i = System.Math.Max(StartPos, 1); i <= SourceStr.Length; i++)
                if (this.IsAnyOfThese(ref i, ref SourceStr, ref These))
                    return i;
            return 0;
        }

        /// <summary>
        /// The text from Position to the next separator of EToken; PosNextToken comes back just past
        /// that separator (or past the end), lReadLen as the length read.
        /// </summary>
        public string GetTokenText(ref string Line, ref int Position, ref int PosNextToken, ref int lReadLen, ref ETokenType EToken)
        {
            string separators = Separators(EToken);
            int end = this.FindAnyOfThese(ref Position, ref Line, ref separators);
            if (end == 0)
                end = Line.Length + 1;
            lReadLen = System.Math.Max(end - Position, 0);
            PosNextToken = end + 1;
            return lReadLen == 0 ? "" : Line.Substring(Position - 1, lReadLen);
        }

        public string GetText(ref string Line, ref int Position, ref int PosNextToken, ref int lReadLen, ref ETokenType EToken)
        {
            return this.GetTokenText(ref Line, ref Position, ref PosNextToken, ref lReadLen, ref EToken);
        }

        public bool AnyMore()
        {
            return this.FindNotAnyOfThese(ref this.position, ref this.line, ref this.trash) > 0;
        }
    }
}
