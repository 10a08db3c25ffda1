// Stand-in for the outside SQL formatting engine that SQLFormatter.Wrapper embeds (class SQLForm).
// It holds just the members that SQLFormat calls and hands the formatting on to
// Microsoft.SqlServer.TransactSql.ScriptDom: the SQL is parsed, then regenerated with the settings
// that ScriptDom can express. Every other setting is accepted without effect.
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.SqlServer.TransactSql.ScriptDom;

public class SQLForm
{
    // The same starting values as SQLFormat.InitializeProperties.
    private readonly SqlScriptGeneratorOptions m_Options = new SqlScriptGeneratorOptions { IndentationSize = 8, AlignClauseBodies = false };
    private int m_Case = 1;
    private int m_InitialIndentation = 0;
    private bool m_LinebreakAfterComma = true;
    private bool m_LinebreakBeforeComma = false;
    private bool m_LinebreakAfterAnd = false;
    private bool m_LinebreakBeforeAnd = true;
    private bool m_OneLineSQL = false;
    private string m_FormattedSQL = string.Empty;

    public void formatSQL(string sql)
    {
        IList<ParseError> errors;
        TSqlFragment fragment = new TSql160Parser(false).Parse(new StringReader(sql), out errors);
        if (errors.Count > 0)
        {
            m_FormattedSQL = sql;
            return;
        }

        m_Options.KeywordCasing = (m_Case == 2 || m_Case == 4) ? KeywordCasing.Lowercase : KeywordCasing.Uppercase;
        m_Options.CommaPlacement = m_LinebreakBeforeComma ? CommaPlacement.Leading : CommaPlacement.Trailing;
        m_Options.MultilineSelectElementsList = m_LinebreakAfterComma || m_LinebreakBeforeComma;
        m_Options.MultilineWherePredicatesList = m_LinebreakAfterAnd || m_LinebreakBeforeAnd;
        m_Options.MultilineHavingPredicatesList = m_Options.MultilineWherePredicatesList;

        var text = new StringBuilder();
        bool lastWasSpace = false;
        foreach (TSqlParserToken token in new Sql160ScriptGenerator(m_Options).GenerateTokens(fragment))
        {
            string piece = token.Text;
            if (token.TokenType == TSqlTokenType.WhiteSpace && m_OneLineSQL)
            {
                if (lastWasSpace)
                    continue;
                piece = " ";
            }
            else if (token.TokenType != TSqlTokenType.AsciiStringLiteral && token.TokenType != TSqlTokenType.UnicodeStringLiteral)
            {
                // 3 and 4 case the whole statement, string literals aside.
                if (m_Case == 3)
                    piece = piece.ToUpperInvariant();
                else if (m_Case == 4)
                    piece = piece.ToLowerInvariant();
            }
            lastWasSpace = token.TokenType == TSqlTokenType.WhiteSpace;
            text.Append(piece);
        }

        m_FormattedSQL = Regex.Replace(text.ToString().TrimEnd(), "^", new string(' ', m_InitialIndentation), RegexOptions.Multiline);
    }

    public string getFormattedSQLinstring()
    {
        return m_FormattedSQL;
    }

    public void setCase(int value) { m_Case = value; }
    public void setIndention(int width, bool tabs)
    {
        m_Options.IndentationSize = width;
        m_Options.IndentationMode = tabs ? IndentationMode.Tabs : IndentationMode.Spaces;
    }
    public void setInitialIndentation(int value) { m_InitialIndentation = value; }
    public void setLinebreakKeyword(bool value)
    {
        m_Options.NewLineBeforeFromClause = value;
        m_Options.NewLineBeforeWhereClause = value;
        m_Options.NewLineBeforeGroupByClause = value;
        m_Options.NewLineBeforeHavingClause = value;
        m_Options.NewLineBeforeOrderByClause = value;
    }
    public void setLinebreakJoin(bool value) { m_Options.NewLineBeforeJoinClause = value; }
    public void setLinebreakAfterComma(bool value) { m_LinebreakAfterComma = value; }
    public void setLinebreakBeforeComma(bool value) { m_LinebreakBeforeComma = value; }
    public void setLinebreakAfterAND(bool value) { m_LinebreakAfterAnd = value; }
    public void setLinebreakBeforeAND(bool value) { m_LinebreakBeforeAnd = value; }
    public void setAlignmentKeyword(bool value) { m_Options.AlignClauseBodies = value; }
    public void setOneLineSQL(bool value) { m_OneLineSQL = value; }

    // Accepted without effect: ScriptDom has no such setting.
    public void setAlignmentAs(bool value) { }
    public void setAlignmentComma(bool value) { }
    public void setAlignmentComment(bool value) { }
    public void setAlignmentConcat(bool value) { }
    public void setAlignmentDeclaration(bool value) { }
    public void setAlignmentEqual(bool value) { }
    public void setAlignmentOperator(bool value) { }
    public void setAlignmentPosition(bool value, int width) { }
    public void setAndOrIndention(bool value) { }
    public void setAutomaticIndentation(bool value) { }
    public void setBracketSpaces(string value) { }
    public void setCASEELSEIndention(bool value) { }
    public void setCASETHENIndention(bool value) { }
    public void setColor(bool value) { }
    public void setCommaSpaces(string value) { }
    public void setCommentHostVariable(bool value) { }
    public void setDoubleLinebreakUNION(bool value) { }
    public void setdoubleIndentionMasterKeyword(bool value) { }
    public void setEqualSpaces(string value) { }
    public void setFormatLanguage(string value) { }
    public void setGraphLevel(bool value) { }
    public void setindentCaseBracket(bool value) { }
    public void setIndentInsertBracket(bool value) { }
    public void setIndentionConditionBracket(bool value) { }
    public void setIndentionSelectBracket(bool value) { }
    public void setIndentJoin(bool value) { }
    public void setIndentJoinOn(bool value) { }
    public void setIndentParaComment(bool value) { }
    public void setKeepEmptyLines(bool value) { }
    public void setLeftAlignParaComment(bool value) { }
    public void setlinebreakAfterCloseCaseBracket(bool value) { }
    public void setLineBreakAfterCloseConditionBracket(bool value) { }
    public void setLineBreakAfterCloseSelectBracket(bool value) { }
    public void setLinebreakAfterCloseInsertBracket(bool value) { }
    public void setLinebreakAfterConcat(bool value) { }
    public void setLinebreakAfterConditionBr(bool value) { }
    public void setlinebreakAfterOpenCaseBracket(bool value) { }
    public void setLinebreakAfterOpenInsertBracket(bool value) { }
    public void setLinebreakAfterSubSelectBr(bool value) { }
    public void setLinebreakBeforeBlockComment(bool value) { }
    public void setLinebreakBeforeConcat(bool value) { }
    public void setlinebreakBeforeCloseCaseBracket(bool value) { }
    public void setLineBreakBeforeCloseConditionBracket(bool value) { }
    public void setLinebreakBeforeCloseInsertBracket(bool value) { }
    public void setLineBreakBeforeCloseSelectBracket(bool value) { }
    public void setLineBreakBeforeConditionBracket(bool value) { }
    public void setLinebreakBeforeLineComment(bool value) { }
    public void setlinebreakBeforeOpenCaseBracket(bool value) { }
    public void setLinebreakBeforeOpenInsertBracket(bool value) { }
    public void setLineBreakBeforeSelectBracket(bool value) { }
    public void setLinebreakCase(bool value) { }
    public void setLinebreakCaseAndOr(bool value) { }
    public void setLinebreakCaseElse(bool value) { }
    public void setLinebreakCaseThen(bool value) { }
    public void setLinebreakCaseWhen(bool value) { }
    public void setLineNumber(bool value) { }
    public void setLowerUpperCaseKeywords(string value) { }
    public void setMoveCommaLeft(bool value) { }
    public void setnoFormatEnd(string value) { }
    public void setnoFormatStart(string value) { }
    public void setnoFormatWanted(bool value) { }
    public void setNumCommas(int value) { }
    public void setNumCommasInList(int value) { }
    public void setPageWidth(int value) { }
    public void setPut1SpaceAfterComma(bool value) { }
    public void setQuoteCharacter(string value) { }
    public void setRemoveBrackets(bool value) { }
    public void setReplaceComment(bool value) { }
    public void setReplaceHostVariable(bool value) { }
    public void setSmallSQLWidth(int value) { }
    public void setSourceSQLLanguage(string value) { }
    public void setSpacesPerLevelDynamic(bool value) { }
    public void setSPindentConditionBracket(bool value) { }
    public void setSPindentParmBracket(bool value) { }
    public void setSPlinebreakAfterAND(bool value) { }
    public void setSPlinebreakAfterCloseConditionBracket(bool value) { }
    public void setSPlinebreakAfterCloseParmBracket(bool value) { }
    public void setSPlinebreakAfterConditionBracket(bool value) { }
    public void setSPlinebreakAfterParmBracket(bool value) { }
    public void setSPlinebreakBeforeAND(bool value) { }
    public void setSPlinebreakBeforeCloseConditionBracket(bool value) { }
    public void setSPlinebreakBeforeCloseParmBracket(bool value) { }
    public void setSPlinebreakBeforeConditionBracket(bool value) { }
    public void setSPlinebreakBeforeParmBracket(bool value) { }
    public void setSuppressComment(bool value) { }
    public void setSuppressSpace(bool value) { }
    public void setUseEscapeCharacter(bool value) { }
    public void setVariableName(string value) { }
    public void setVariableTypes(string value) { }
}
