// Stands in for SQL Server's T-SQL parser: splits a batch into tokens that the translator rewrites.
using System.Text;

namespace SqlServerStandIn;

enum TK { Ident, Quoted, Str, Num, Var, SysVar, Temp, Op, LP, RP, Comma, Semi, Dot, Blob }

sealed class Tok
{
    public TK K;
    public string Text;
    public string Up => K == TK.Ident ? Text.ToUpperInvariant() : "";
    public Tok(TK k, string text) { K = k; Text = text; }
    public bool Is(string word) => K == TK.Ident && string.Equals(Text, word, StringComparison.OrdinalIgnoreCase);
    public bool IsName => K == TK.Ident || K == TK.Quoted;
    public override string ToString() => Emit();

    public string Emit() => K switch
    {
        TK.Str => "'" + Text.Replace("'", "''") + "'",
        TK.Quoted => "\"" + Text.Replace("\"", "\"\"") + "\"",
        TK.Temp => "\"" + Text + "\"",
        TK.Var => Text.ToLowerInvariant(),
        TK.Blob => "X'" + Text + "'",
        _ => Text
    };
}

static class Lexer
{
    public static List<Tok> Tokenize(string s)
    {
        var list = new List<Tok>();
        int i = 0, n = s.Length;
        while (i < n)
        {
            char c = s[i];
            if (char.IsWhiteSpace(c)) { i++; continue; }
            if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; continue; }
            if (c == '/' && i + 1 < n && s[i + 1] == '*') { int e = s.IndexOf("*/", i + 2); i = e < 0 ? n : e + 2; continue; }
            // The N prefix is dropped, so N'x' and 'x' give the same token, whereas SQL Server
            // types the first as nvarchar and the second as varchar.
            if (c == '\'' || ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\''))
            {
                if (c != '\'') i++;
                var sb = new StringBuilder();
                i++;
                while (i < n)
                {
                    if (s[i] == '\'') { if (i + 1 < n && s[i + 1] == '\'') { sb.Append('\''); i += 2; continue; } i++; break; }
                    sb.Append(s[i++]);
                }
                list.Add(new Tok(TK.Str, sb.ToString()));
                continue;
            }
            // Text in double quotes is always read as a name here; SQL Server does that only while
            // QUOTED_IDENTIFIER is ON, and reads a string when it is OFF.
            if (c == '[' || c == '"')
            {
                char close = c == '[' ? ']' : '"';
                var sb = new StringBuilder();
                i++;
                while (i < n)
                {
                    if (s[i] == close) { if (i + 1 < n && s[i + 1] == close) { sb.Append(close); i += 2; continue; } i++; break; }
                    sb.Append(s[i++]);
                }
                var name = sb.ToString();
                list.Add(name.StartsWith("#") ? new Tok(TK.Temp, name) : new Tok(TK.Quoted, name));
                continue;
            }
            if (c == '0' && i + 1 < n && (s[i + 1] == 'x' || s[i + 1] == 'X'))
            {
                int st = i + 2; i = st;
                while (i < n && Uri.IsHexDigit(s[i])) i++;
                var hex = s.Substring(st, i - st);
                list.Add(new Tok(TK.Blob, hex.Length % 2 == 1 ? "0" + hex : hex));
                continue;
            }
            if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(s[i + 1])))
            {
                int st = i;
                while (i < n && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                if (i < n && (s[i] == 'e' || s[i] == 'E') && i + 1 < n && (char.IsDigit(s[i + 1]) || s[i + 1] == '-' || s[i + 1] == '+')) { i += 2; while (i < n && char.IsDigit(s[i])) i++; }
                list.Add(new Tok(TK.Num, s.Substring(st, i - st)));
                continue;
            }
            if (c == '@' || c == '#' || IsIdentStart(c))
            {
                int st = i;
                i++;
                while (i < n && (IsIdentPart(s[i]) || s[i] == '@' || s[i] == '#')) i++;
                var word = s.Substring(st, i - st);
                list.Add(word.StartsWith("@@") ? new Tok(TK.SysVar, word.ToUpperInvariant())
                    : word.StartsWith("@") ? new Tok(TK.Var, word)
                    : word.StartsWith("#") ? new Tok(TK.Temp, word)
                    : new Tok(TK.Ident, word));
                continue;
            }
            switch (c)
            {
                case '(': list.Add(new Tok(TK.LP, "(")); i++; continue;
                case ')': list.Add(new Tok(TK.RP, ")")); i++; continue;
                case ',': list.Add(new Tok(TK.Comma, ",")); i++; continue;
                case ';': list.Add(new Tok(TK.Semi, ";")); i++; continue;
                case '.': list.Add(new Tok(TK.Dot, ".")); i++; continue;
            }
            string two = i + 1 < n ? s.Substring(i, 2) : "";
            if (two is "<>" or "!=" or ">=" or "<=" or "!<" or "!>" or "||") { list.Add(new Tok(TK.Op, two)); i += 2; continue; }
            list.Add(new Tok(TK.Op, c.ToString()));
            i++;
        }
        return list;
    }

    static bool IsIdentStart(char c) => char.IsLetter(c) || c == '_' || c > 127;
    static bool IsIdentPart(char c) => char.IsLetterOrDigit(c) || c == '_' || c == '$' || c > 127;
}
