/*
 * Wraps a SQLForm formatter behind typed properties and keeps those options in an XML file. Each
 * setter stores its value in a backing field and then forwards it to SQLForm at once. Enum options
 * are forwarded as their Description text, and Case as an integer. The getters return the stored
 * copy. LoadConfiguration assigns every option from Setting elements through those setters, and
 * SaveConfiguration writes the current values back under the same names. To format, set the
 * options, call FormatSQLString, then read GetFormattedSQLString on the same instance. A static
 * AssemblyResolve handler supplies assemblies the runtime cannot bind, taken from resources
 * embedded in this assembly.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Reflection;
using System.Xml;
using FuncLib;

namespace SQLFormatter.Wrapper
{
    /// <summary>
    /// Each instance owns one SQLForm plus a cached copy of every option sent to it. Two instances
    /// share nothing except the static resolve handler, so options set on one never reach the
    /// other's formatter.
    /// </summary>
    public class SQLFormat
    {
        /// <summary>
        /// This is the single formatter this wrapper drives. It is readonly and created once in the
        /// constructor, so every setter and every format call on this object reach the same
        /// SQLForm, and options build up on it across calls.
        /// </summary>
        private readonly SQLForm m_SqlForm;
        /// <summary>
        /// Backing fields hold the last value assigned to each option. The getters return these
        /// fields rather than asking SQLForm. They therefore show what this wrapper sent, or the
        /// starting values from InitializeProperties, and SaveConfiguration writes them out through
        /// the getters.
        /// </summary>
        private bool m_AlignmentAs;
        private bool m_AlignmentComma;
        private bool m_AlignmentComment;
        private bool m_AlignmentConcat;
        private bool m_AlignmentDeclaration;
        private bool m_AlignmentEqual;
        private bool m_AlignmentKeyword;
        private bool m_AlignmentOperator;
        private bool m_AlignmentPosition;
        /// <summary>
        /// This width is paired with m_AlignmentPosition. The two always travel together in one
        /// setAlignmentPosition call, whichever of the two properties is set.
        /// </summary>
        private int m_AlignmentPositionWidth;
        private bool m_AndOrIndention;
        private bool m_AutomaticIndentation;
        /// <summary>
        /// The field holds the enum member. The string form that SQLForm receives is computed from
        /// the member's Description attribute each time the property is set, not stored here.
        /// </summary>
        private BracketSpaceType m_BracketSpaces;
        /// <summary>
        /// The field is stored as a CaseType, but it is sent to SQLForm as its integer value (1 to
        /// 5) rather than as text.
        /// </summary>
        private CaseType m_Case;
        private bool m_CaseElseIndention;
        private bool m_CaseThenIndention;
        private bool m_Color;
        private CommaSpaceType m_CommaSpaces;
        private bool m_CommentHostVariable;
        private bool m_doubleIndentionMasterKeyword;
        private bool m_DoubleLinebreakUnion;
        private EqualSpacesType m_EqualSpaces;
        private FormatLanguageType m_FormatLanguage;
        private bool m_GraphLevel;
        private bool m_IndentCaseBracket;
        private bool m_IndentInsertBracket;
        /// <summary>
        /// The indentation width and the tab flag below are forwarded together through a single
        /// setIndention call.
        /// </summary>
        private int m_IndentionWidth;
        private bool m_IndentionTabs;
        private bool m_IndentionConditionBracket;
        private bool m_IndentionSelectBracket;
        private bool m_IndentJoin;
        private bool m_IndentJoinOn;
        private bool m_IndentParaComment;
        private int m_InitialIndentation;
        private bool m_KeepEmptyLines;
        private bool m_LeftAlignParaComment;
        private bool m_LinebreakAfterAnd;
        private bool m_LineBreakAfterCloseCaseBracket;
        private bool m_LineBreakAfterCloseConditionBracket;
        private bool m_LineBreakAfterCloseInsertBracket;
        private bool m_LineBreakAfterCloseSelectBracket;
        private bool m_LineBreakAfterComma;
        private bool m_LineBreakAfterConcat;
        private bool m_LineBreakAfterConditionBracket;
        private bool m_LineBreakAfterOpenCaseBracket;
        private bool m_LineBreakAfterOpenInsertBracket;
        private bool m_LineBreakAfterSubSelectBracket;
        private bool m_LineBreakBeforeAnd;
        private bool m_LinebreakBeforeBlockComment;
        private bool m_LineBreakBeforeCloseCaseBracket;
        private bool m_LineBreakBeforeCloseConditionBracket;
        private bool m_LineBreakBeforeCloseInsertBracket;
        private bool m_LineBreakBeforeCloseSelectBracket;
        private bool m_LineBreakBeforeComma;
        private bool m_LineBreakBeforeConcat;
        private bool m_LineBreakBeforeConditionBracket;
        private bool m_LineBreakBeforeLineComment;
        private bool m_LineBreakBeforeOpenCaseBracket;
        private bool m_LineBreakBeforeOpenInsertBracket;
        private bool m_LineBreakBeforeSelectBracket;
        private bool m_LineBreakCase;
        private bool m_LineBreakCaseAndOr;
        private bool m_LineBreakCaseElse;
        private bool m_LineBreakCaseThen;
        private bool m_LineBreakCaseWhen;
        private bool m_LineBreakJoin;
        private bool m_LineBreakKeyword;
        private bool m_LineNumber;
        /// <summary>
        /// String options are passed to SQLForm exactly as given. This class does no trimming,
        /// length check or null check on them.
        /// </summary>
        private string m_LowerUpperCaseKeywords;
        private bool m_MoveCommaLeft;
        private string m_NoFormatEnd;
        private string m_NoFormatStart;
        private bool m_noFormatWanted;
        /// <summary>
        /// Both comma counts start at 1 in InitializeProperties and go to their own SQLForm
        /// setters.
        /// </summary>
        private int m_NumCommas;
        private int m_NumCommasInList;
        private bool m_OneLineSQL;
        private int m_PageWidth;
        private bool m_Put1SpaceAfterComma;
        private string m_QuoteCharacter;
        private bool m_RemoveBrackets;
        private bool m_ReplaceComment;
        private bool m_ReplaceHostVariable;
        private int m_SmallSQLWidth;
        private SourceSQLLanguageType m_SourceSQLLanguage;
        private bool m_SpacesPerLevelDynamic;
        /// <summary>
        /// The Sp-prefixed fields form a separate group from the unprefixed options of similar
        /// name. Each has its own field and its own setSP... call on SQLForm.
        /// </summary>
        private bool m_SpIndentConditionBracket;
        private bool m_SpIndentParmBracket;
        private bool m_SpLineBreakAfterAnd;
        private bool m_SpLineBreakAfterCloseConditionBracket;
        private bool m_SpLineBreakAfterCloseParmBracket;
        private bool m_SpLineBreakAfterConditionBracket;
        private bool m_SpLineBreakAfterParmBracket;
        private bool m_SpLineBreakBeforeAnd;
        private bool m_SpLineBreakBeforeCloseConditionBracket;
        private bool m_SpLineBreakBeforeCloseParmBracket;
        private bool m_SpLineBreakBeforeConditionBracket;
        private bool m_SpLineBreakBeforeParmBracket;
        private bool m_SuppressComment;
        private bool m_SuppressSpace;
        private bool m_UseEscapeCharacter;
        private string m_VariableName;
        private string m_VariableTypes;

        /// <summary>
        /// Runs once per AppDomain, when the type is first used and before any instance constructor
        /// body, so the resolve handler is already in place when the constructor builds its
        /// SQLForm.
        /// </summary>
        static SQLFormat()
        {
            // The handler is static, is added once and is never removed. AssemblyResolve is raised
            // for any failed bind in the domain, so this handler is consulted for failures that
            // have nothing to do with this class too.
            AppDomain.CurrentDomain.AssemblyResolve += ResolveAssembly;
        }

        /// <summary>
        /// Starting values are written into the backing fields first, and the formatter is created
        /// afterwards. InitializeProperties does not use the setters, so none of these starting
        /// values is forwarded to the new SQLForm here. SQLForm only receives an option when a
        /// property is assigned, for example by LoadConfiguration.
        /// </summary>
        public SQLFormat()
        {
            // Going through the property setters at this point would dereference m_SqlForm while
            // it is still null and throw NullReferenceException. That is why the starting values
            // go to the fields only.
            InitializeProperties();
            m_SqlForm = new SQLForm();
        }

        /// <summary>
        /// SQLForm.setBracketSpaces receives the Description strings, not the member names. The
        /// member names are what SaveConfiguration writes and LoadConfiguration parses. For
        /// example, oOeSpaceInsideBracket is sent as "oneSpaceInsideBracket" but stored in the XML
        /// file as "oOeSpaceInsideBracket".
        /// </summary>
        public enum BracketSpaceType
        {
            /// <summary>
            /// As the first member it has the value 0, so default(BracketSpaceType) also yields it.
            /// InitializeProperties chooses it explicitly as the starting value.
            /// </summary>
            [Description("unchangedSpaceInsideBracket")] UnchangedSpaceInsideBracket,
            [Description("oneSpaceAroundBracket")] OneSpaceAroundBracket,
            [Description("oneSpaceInsideBracket")] oOeSpaceInsideBracket,
            [Description("oneSpaceOutsideBracket")] OneSpaceOutsideBracket,
            [Description("noSpacesAroundBracket")] NoSpacesAroundBracket
        }

        /// <summary>
        /// This enum has no Description attributes because it goes through EnumToInt as a number.
        /// The explicit values 1 to 5 are what SQLForm.setCase receives, so renumbering a member
        /// changes the option the formatter sees. No member has the value 0, so default(CaseType)
        /// is not a named member; InitializeProperties sets UppercaseForKeywords (1) instead.
        /// </summary>
        public enum CaseType
        {
            UppercaseForKeywords = 1,
            LowercaseForKeywords = 2,
            UppercaseWholeStatement = 3,
            LowercaseWholeStatement = 4,
            UppercaseForKeywordsOnly = 5
        }

        /// <summary>
        /// Converted the same way as BracketSpaceType: setCommaSpaces receives the Description, so
        /// OneSpaceAfterComma is sent as "oneSpaceAfterComma". Here every description is its member
        /// name with a lowercase first letter.
        /// </summary>
        public enum CommaSpaceType
        {
            [Description("unchangedSpaceComma")] UnchangedSpaceComma,
            [Description("noSpacesAroundComma")] NoSpacesAroundComma,
            [Description("oneSpaceAfterComma")] OneSpaceAfterComma,
            [Description("oneSpaceBeforeComma")] OneSpaceBeforeComma,
            [Description("oneSpaceAroundComma")] OneSpaceAroundComma
        }

        /// <summary>
        /// Converted the same way as CommaSpaceType. The starting value UnchangedSpaceEqual reaches
        /// SQLForm as "unchangedSpaceEqual" once EqualSpaces is assigned.
        /// </summary>
        public enum EqualSpacesType
        {
            [Description("unchangedSpaceEqual")] UnchangedSpaceEqual,
            [Description("noSpacesAroundEqual")] NoSpacesAroundEqual,
            [Description("oneSpaceAroundEqual")] OneSpaceAroundEqual
        }

        /// <summary>
        /// Here the descriptions contain spaces and parentheses that a C# identifier cannot hold,
        /// so the conversion matters. CSharp_StringBuilder_1 is sent to setFormatLanguage as "C#
        /// StringBuilder(1)", while the XML file keeps "CSharp_StringBuilder_1".
        /// </summary>
        public enum FormatLanguageType
        {
            [Description("SQL")] SQL,
            [Description("ASP StringBuilder")] ASP_StringBuilder,
            [Description("C# StringBuilder(1)")] CSharp_StringBuilder_1,
            [Description("C# StringBuilder(2)")] CSharp_StringBuilder_2,
            [Description("Concatenated SQL")] Concatenated_SQL,
            [Description("Java StringBuffer(1)")] Java_StringBuffer_1,
            [Description("Java StringBuffer(2)")] Java_StringBuffer_2,
            [Description("Java String(1)")] Java_String_1,
            [Description("Java String(2)")] Java_String_2,
            [Description("MSSQL String")] MSSQL_String,
            [Description("Pascal String")] Pascal_String,
            [Description("PHP String(1)")] PHP_String_1,
            [Description("PHP String(2)")] PHP_String_2,
            [Description("PowerBuilder")] PowerBuilder,
            [Description("VB String(1)")] VB_String_1,
            [Description("VB String(2)")] VB_String_2,
            [Description("VB String(3)")] VB_String_3,
            [Description("VB String(4)")] VB_String_4,
            [Description("VB StringBuilder")] VB_StringBuilder
        }

        /// <summary>
        /// Sent through setSourceSQLLanguage as its Description. DB2_UDB becomes "DB2/UDB",
        /// SQL_Server becomes "SQL Server" and Any_SQL becomes "Any SQL". The remaining members are
        /// sent as their own names, because description and name match.
        /// </summary>
        public enum SourceSQLLanguageType
        {
            [Description("Any SQL")] Any_SQL,
            [Description("DB2/UDB")] DB2_UDB,
            [Description("Oracle")] Oracle,
            [Description("MSAccess")] MSAccess,
            [Description("SQL Server")] SQL_Server,
            [Description("Sybase")] Sybase,
            [Description("MYSQL")] MYSQL,
            [Description("PostgreSQL")] PostgreSQL,
            [Description("Informix")] Informix,
            [Description("Teradata")] Teradata
        }

        /// <summary>
        /// Holds the path used by the most recent LoadConfiguration or SaveConfiguration call, and
        /// is null until one of them runs. It is assigned before the file is touched, so it holds
        /// the attempted path even when the load or save then throws.
        /// </summary>
        public string ConfigurationFile { get; private set; }

        /// <summary>
        /// The option properties below share one pattern. The setter first updates the backing
        /// field, then forwards the same value to SQLForm. There is no equality check, so assigning
        /// an unchanged value still makes the SQLForm call.
        /// </summary>
        public bool AlignmentAs
        {
            get { return m_AlignmentAs; }
            set
            {
                m_AlignmentAs = value;
                m_SqlForm.setAlignmentAs(value);
            }
        }

        /// <summary>
        /// Starts as true in InitializeProperties. SaveConfiguration writes the current value under
        /// the key AlignmentComma.
        /// </summary>
        public bool AlignmentComma
        {
            get { return m_AlignmentComma; }
            set
            {
                m_AlignmentComma = value;
                m_SqlForm.setAlignmentComma(value);
            }
        }

        public bool AlignmentComment
        {
            get { return m_AlignmentComment; }
            set
            {
                m_AlignmentComment = value;
                m_SqlForm.setAlignmentComment(value);
            }
        }

        public bool AlignmentConcat
        {
            get { return m_AlignmentConcat; }
            set
            {
                m_AlignmentConcat = value;
                m_SqlForm.setAlignmentConcat(value);
            }
        }

        public bool AlignmentDeclaration
        {
            get { return m_AlignmentDeclaration; }
            set
            {
                m_AlignmentDeclaration = value;
                m_SqlForm.setAlignmentDeclaration(value);
            }
        }

        public bool AlignmentEqual
        {
            get { return m_AlignmentEqual; }
            set
            {
                m_AlignmentEqual = value;
                m_SqlForm.setAlignmentEqual(value);
            }
        }

        public bool AlignmentKeyword
        {
            get { return m_AlignmentKeyword; }
            set
            {
                m_AlignmentKeyword = value;
                m_SqlForm.setAlignmentKeyword(value);
            }
        }

        public bool AlignmentOperator
        {
            get { return m_AlignmentOperator; }
            set
            {
                m_AlignmentOperator = value;
                m_SqlForm.setAlignmentOperator(value);
            }
        }

        /// <summary>
        /// Shares one SQLForm call with AlignmentPositionWidth. The setter sends the new flag
        /// together with the current width, so the two can be set in either order. Starting from
        /// the defaults, AlignmentPosition = false sends (false, 65); setting
        /// AlignmentPositionWidth = 40 afterwards sends (false, 40).
        /// </summary>
        public bool AlignmentPosition
        {
            get { return m_AlignmentPosition; }
            set
            {
                m_AlignmentPosition = value;
                // The width is read through the property, which returns m_AlignmentPositionWidth,
                // so SQLForm always receives the cached width with the new flag.
                m_SqlForm.setAlignmentPosition(value, AlignmentPositionWidth);
            }
        }

        /// <summary>
        /// Mirrors AlignmentPosition: the setter sends the current flag with the new width. Nothing
        /// here checks the range, so zero or negative widths reach SQLForm unchanged.
        /// </summary>
        public int AlignmentPositionWidth
        {
            get { return m_AlignmentPositionWidth; }
            set
            {
                m_AlignmentPositionWidth = value;
                m_SqlForm.setAlignmentPosition(AlignmentPosition, value);
            }
        }

        public bool AndOrIndention
        {
            get { return m_AndOrIndention; }
            set
            {
                m_AndOrIndention = value;
                m_SqlForm.setAndOrIndention(value);
            }
        }

        public bool AutomaticIndentation
        {
            get { return m_AutomaticIndentation; }
            set
            {
                m_AutomaticIndentation = value;
                m_SqlForm.setAutomaticIndentation(value);
            }
        }

        /// <summary>
        /// SQLForm receives text, not the enum. EnumDescription turns the member into its
        /// Description, so OneSpaceAroundBracket is sent as "oneSpaceAroundBracket". A value cast
        /// from an undefined number, such as (BracketSpaceType)9, has no matching field and is sent
        /// as an empty string.
        /// </summary>
        public BracketSpaceType BracketSpaces
        {
            get { return m_BracketSpaces; }
            set
            {
                m_BracketSpaces = value;
                m_SqlForm.setBracketSpaces(EnumDescription(value));
            }
        }

        /// <summary>
        /// Unlike the other enum options, this one is sent as a number. EnumToInt unboxes the enum
        /// to int, so LowercaseWholeStatement reaches setCase as 4 and UppercaseForKeywordsOnly as
        /// 5.
        /// </summary>
        public CaseType Case
        {
            get { return m_Case; }
            set
            {
                m_Case = value;
                m_SqlForm.setCase(EnumToInt(value));
            }
        }

        /// <summary>
        /// Forwarded to setCASEELSEIndention. The SQLForm method names do not always follow this
        /// class's capitalisation, which matters when you search for the matching call.
        /// </summary>
        public bool CaseElseIndention
        {
            get { return m_CaseElseIndention; }
            set
            {
                m_CaseElseIndention = value;
                m_SqlForm.setCASEELSEIndention(value);
            }
        }

        /// <summary>
        /// Forwarded to setCASETHENIndention, the same capitalisation pattern as CaseElseIndention.
        /// Both start as false.
        /// </summary>
        public bool CaseThenIndention
        {
            get { return m_CaseThenIndention; }
            set
            {
                m_CaseThenIndention = value;
                m_SqlForm.setCASETHENIndention(value);
            }
        }

        /// <summary>
        /// Starts as true in InitializeProperties and is forwarded as a plain flag through
        /// setColor.
        /// </summary>
        public bool Color
        {
            get { return m_Color; }
            set
            {
                m_Color = value;
                m_SqlForm.setColor(value);
            }
        }

        /// <summary>
        /// Converted through EnumDescription like BracketSpaces. Put1SpaceAfterComma is a separate
        /// flag with its own SQLForm call, and this class does not reconcile the two.
        /// </summary>
        public CommaSpaceType CommaSpaces
        {
            get { return m_CommaSpaces; }
            set
            {
                m_CommaSpaces = value;
                m_SqlForm.setCommaSpaces(EnumDescription(value));
            }
        }

        public bool CommentHostVariable
        {
            get { return m_CommentHostVariable; }
            set
            {
                m_CommentHostVariable = value;
                m_SqlForm.setCommentHostVariable(value);
            }
        }

        /// <summary>
        /// The backing field and the SQLForm method both start with a lowercase d
        /// (m_doubleIndentionMasterKeyword, setdoubleIndentionMasterKeyword), unlike the property
        /// name.
        /// </summary>
        public bool DoubleIndentionMasterKeyword
        {
            get { return m_doubleIndentionMasterKeyword; }
            set
            {
                m_doubleIndentionMasterKeyword = value;
                m_SqlForm.setdoubleIndentionMasterKeyword(value);
            }
        }

        /// <summary>
        /// Forwarded to setDoubleLinebreakUNION. The XML key keeps the property's spelling,
        /// DoubleLinebreakUnion.
        /// </summary>
        public bool DoubleLinebreakUnion
        {
            get { return m_DoubleLinebreakUnion; }
            set
            {
                m_DoubleLinebreakUnion = value;
                m_SqlForm.setDoubleLinebreakUNION(value);
            }
        }

        /// <summary>
        /// Converted through EnumDescription. OneSpaceAroundEqual is sent as "oneSpaceAroundEqual"
        /// and NoSpacesAroundEqual as "noSpacesAroundEqual".
        /// </summary>
        public EqualSpacesType EqualSpaces
        {
            get { return m_EqualSpaces; }
            set
            {
                m_EqualSpaces = value;
                m_SqlForm.setEqualSpaces(EnumDescription(value));
            }
        }

        /// <summary>
        /// Sent as Description text, so VB_String_2 reaches setFormatLanguage as "VB String(2)",
        /// and assigning SQL sends "SQL". A Description is passed on unchanged, parentheses
        /// included.
        /// </summary>
        public FormatLanguageType FormatLanguage
        {
            get { return m_FormatLanguage; }
            set
            {
                m_FormatLanguage = value;
                m_SqlForm.setFormatLanguage(EnumDescription(value));
            }
        }

        public bool GraphLevel
        {
            get { return m_GraphLevel; }
            set
            {
                m_GraphLevel = value;
                m_SqlForm.setGraphLevel(value);
            }
        }

        /// <summary>
        /// Forwarded to setindentCaseBracket, whose name starts with a lowercase i.
        /// </summary>
        public bool IndentCaseBracket
        {
            get { return m_IndentCaseBracket; }
            set
            {
                m_IndentCaseBracket = value;
                m_SqlForm.setindentCaseBracket(value);
            }
        }

        public bool IndentInsertBracket
        {
            get { return m_IndentInsertBracket; }
            set
            {
                m_IndentInsertBracket = value;
                m_SqlForm.setIndentInsertBracket(value);
            }
        }

        /// <summary>
        /// Paired with IndentionTabs in one setIndention(width, tabs) call, and each setter
        /// supplies the other's current value. Starting from the defaults (8, false), IndentionTabs
        /// = true sends (8, true); setting IndentionWidth = 4 afterwards sends (4, true).
        /// </summary>
        public int IndentionWidth
        {
            get { return m_IndentionWidth; }
            set
            {
                m_IndentionWidth = value;
                m_SqlForm.setIndention(value, IndentionTabs);
            }
        }

        /// <summary>
        /// The setter reads IndentionWidth at call time, so SQLForm always receives the width
        /// currently stored in m_IndentionWidth together with the new flag.
        /// </summary>
        public bool IndentionTabs
        {
            get { return m_IndentionTabs; }
            set
            {
                m_IndentionTabs = value;
                m_SqlForm.setIndention(IndentionWidth, value);
            }
        }

        public bool IndentionConditionBracket
        {
            get { return m_IndentionConditionBracket; }
            set
            {
                m_IndentionConditionBracket = value;
                m_SqlForm.setIndentionConditionBracket(value);
            }
        }

        public bool IndentionSelectBracket
        {
            get { return m_IndentionSelectBracket; }
            set
            {
                m_IndentionSelectBracket = value;
                m_SqlForm.setIndentionSelectBracket(value);
            }
        }

        public bool IndentJoin
        {
            get { return m_IndentJoin; }
            set
            {
                m_IndentJoin = value;
                m_SqlForm.setIndentJoin(value);
            }
        }

        public bool IndentJoinOn
        {
            get { return m_IndentJoinOn; }
            set
            {
                m_IndentJoinOn = value;
                m_SqlForm.setIndentJoinOn(value);
            }
        }

        public bool IndentParaComment
        {
            get { return m_IndentParaComment; }
            set
            {
                m_IndentParaComment = value;
                m_SqlForm.setIndentParaComment(value);
            }
        }

        /// <summary>
        /// Starts at 0. The integer goes to setInitialIndentation without a range check, so
        /// negative values pass through.
        /// </summary>
        public int InitialIndentation
        {
            get { return m_InitialIndentation; }
            set
            {
                m_InitialIndentation = value;
                m_SqlForm.setInitialIndentation(value);
            }
        }

        public bool KeepEmptyLines
        {
            get { return m_KeepEmptyLines; }
            set
            {
                m_KeepEmptyLines = value;
                m_SqlForm.setKeepEmptyLines(value);
            }
        }

        public bool LeftAlignParaComment
        {
            get { return m_LeftAlignParaComment; }
            set
            {
                m_LeftAlignParaComment = value;
                m_SqlForm.setLeftAlignParaComment(value);
            }
        }

        /// <summary>
        /// Forwarded to setLinebreakAfterAND. The property spells Linebreak with a lowercase b
        /// while LineBreakBeforeAnd does not, and the XML keys in LoadConfiguration and
        /// SaveConfiguration use these exact spellings. Files written earlier keep working only if
        /// the key strings stay as they are, even if a property is renamed.
        /// </summary>
        public bool LinebreakAfterAnd
        {
            get { return m_LinebreakAfterAnd; }
            set
            {
                m_LinebreakAfterAnd = value;
                m_SqlForm.setLinebreakAfterAND(value);
            }
        }

        /// <summary>
        /// Forwarded to setlinebreakAfterCloseCaseBracket, which starts with a lowercase l, as do
        /// the other case-bracket setters further down.
        /// </summary>
        public bool LineBreakAfterCloseCaseBracket
        {
            get { return m_LineBreakAfterCloseCaseBracket; }
            set
            {
                m_LineBreakAfterCloseCaseBracket = value;
                m_SqlForm.setlinebreakAfterCloseCaseBracket(value);
            }
        }

        public bool LineBreakAfterCloseConditionBracket
        {
            get { return m_LineBreakAfterCloseConditionBracket; }
            set
            {
                m_LineBreakAfterCloseConditionBracket = value;
                m_SqlForm.setLineBreakAfterCloseConditionBracket(value);
            }
        }

        public bool LineBreakAfterCloseInsertBracket
        {
            get { return m_LineBreakAfterCloseInsertBracket; }
            set
            {
                m_LineBreakAfterCloseInsertBracket = value;
                m_SqlForm.setLinebreakAfterCloseInsertBracket(value);
            }
        }

        public bool LineBreakAfterCloseSelectBracket
        {
            get { return m_LineBreakAfterCloseSelectBracket; }
            set
            {
                m_LineBreakAfterCloseSelectBracket = value;
                m_SqlForm.setLineBreakAfterCloseSelectBracket(value);
            }
        }

        public bool LineBreakAfterComma
        {
            get { return m_LineBreakAfterComma; }
            set
            {
                m_LineBreakAfterComma = value;
                m_SqlForm.setLinebreakAfterComma(value);
            }
        }

        public bool LineBreakAfterConcat
        {
            get { return m_LineBreakAfterConcat; }
            set
            {
                m_LineBreakAfterConcat = value;
                m_SqlForm.setLinebreakAfterConcat(value);
            }
        }

        /// <summary>
        /// Forwarded to the shorter setLinebreakAfterConditionBr, not to a method spelled like the
        /// property.
        /// </summary>
        public bool LineBreakAfterConditionBracket
        {
            get { return m_LineBreakAfterConditionBracket; }
            set
            {
                m_LineBreakAfterConditionBracket = value;
                m_SqlForm.setLinebreakAfterConditionBr(value);
            }
        }

        public bool LineBreakAfterOpenCaseBracket
        {
            get { return m_LineBreakAfterOpenCaseBracket; }
            set
            {
                m_LineBreakAfterOpenCaseBracket = value;
                m_SqlForm.setlinebreakAfterOpenCaseBracket(value);
            }
        }

        public bool LineBreakAfterOpenInsertBracket
        {
            get { return m_LineBreakAfterOpenInsertBracket; }
            set
            {
                m_LineBreakAfterOpenInsertBracket = value;
                m_SqlForm.setLinebreakAfterOpenInsertBracket(value);
            }
        }

        /// <summary>
        /// Forwarded to setLinebreakAfterSubSelectBr. The property starts as true in
        /// InitializeProperties.
        /// </summary>
        public bool LineBreakAfterSubSelectBracket
        {
            get { return m_LineBreakAfterSubSelectBracket; }
            set
            {
                m_LineBreakAfterSubSelectBracket = value;
                m_SqlForm.setLinebreakAfterSubSelectBr(value);
            }
        }

        /// <summary>
        /// Forwarded to setLinebreakBeforeAND. It starts as true, while LinebreakAfterAnd starts as
        /// false; both flags are sent independently and this class does not combine them.
        /// </summary>
        public bool LineBreakBeforeAnd
        {
            get { return m_LineBreakBeforeAnd; }
            set
            {
                m_LineBreakBeforeAnd = value;
                m_SqlForm.setLinebreakBeforeAND(value);
            }
        }

        /// <summary>
        /// The property and the XML key both spell Linebreak with a lowercase b here, matching
        /// setLinebreakBeforeBlockComment.
        /// </summary>
        public bool LinebreakBeforeBlockComment
        {
            get { return m_LinebreakBeforeBlockComment; }
            set
            {
                m_LinebreakBeforeBlockComment = value;
                m_SqlForm.setLinebreakBeforeBlockComment(value);
            }
        }

        public bool LineBreakBeforeCloseCaseBracket
        {
            get { return m_LineBreakBeforeCloseCaseBracket; }
            set
            {
                m_LineBreakBeforeCloseCaseBracket = value;
                m_SqlForm.setlinebreakBeforeCloseCaseBracket(value);
            }
        }

        public bool LineBreakBeforeCloseConditionBracket
        {
            get { return m_LineBreakBeforeCloseConditionBracket; }
            set
            {
                m_LineBreakBeforeCloseConditionBracket = value;
                m_SqlForm.setLineBreakBeforeCloseConditionBracket(value);
            }
        }

        public bool LineBreakBeforeCloseInsertBracket
        {
            get { return m_LineBreakBeforeCloseInsertBracket; }
            set
            {
                m_LineBreakBeforeCloseInsertBracket = value;
                m_SqlForm.setLinebreakBeforeCloseInsertBracket(value);
            }
        }

        public bool LineBreakBeforeCloseSelectBracket
        {
            get { return m_LineBreakBeforeCloseSelectBracket; }
            set
            {
                m_LineBreakBeforeCloseSelectBracket = value;
                m_SqlForm.setLineBreakBeforeCloseSelectBracket(value);
            }
        }

        public bool LineBreakBeforeComma
        {
            get { return m_LineBreakBeforeComma; }
            set
            {
                m_LineBreakBeforeComma = value;
                m_SqlForm.setLinebreakBeforeComma(value);
            }
        }

        public bool LineBreakBeforeConcat
        {
            get { return m_LineBreakBeforeConcat; }
            set
            {
                m_LineBreakBeforeConcat = value;
                m_SqlForm.setLinebreakBeforeConcat(value);
            }
        }

        public bool LineBreakBeforeConditionBracket
        {
            get { return m_LineBreakBeforeConditionBracket; }
            set
            {
                m_LineBreakBeforeConditionBracket = value;
                m_SqlForm.setLineBreakBeforeConditionBracket(value);
            }
        }

        public bool LineBreakBeforeLineComment
        {
            get { return m_LineBreakBeforeLineComment; }
            set
            {
                m_LineBreakBeforeLineComment = value;
                m_SqlForm.setLinebreakBeforeLineComment(value);
            }
        }

        public bool LineBreakBeforeOpenCaseBracket
        {
            get { return m_LineBreakBeforeOpenCaseBracket; }
            set
            {
                m_LineBreakBeforeOpenCaseBracket = value;
                m_SqlForm.setlinebreakBeforeOpenCaseBracket(value);
            }
        }

        public bool LineBreakBeforeOpenInsertBracket
        {
            get { return m_LineBreakBeforeOpenInsertBracket; }
            set
            {
                m_LineBreakBeforeOpenInsertBracket = value;
                m_SqlForm.setLinebreakBeforeOpenInsertBracket(value);
            }
        }

        public bool LineBreakBeforeSelectBracket
        {
            get { return m_LineBreakBeforeSelectBracket; }
            set
            {
                m_LineBreakBeforeSelectBracket = value;
                m_SqlForm.setLineBreakBeforeSelectBracket(value);
            }
        }

        public bool LineBreakCase
        {
            get { return m_LineBreakCase; }
            set
            {
                m_LineBreakCase = value;
                m_SqlForm.setLinebreakCase(value);
            }
        }

        public bool LineBreakCaseAndOr
        {
            get { return m_LineBreakCaseAndOr; }
            set
            {
                m_LineBreakCaseAndOr = value;
                m_SqlForm.setLinebreakCaseAndOr(value);
            }
        }

        public bool LineBreakCaseElse
        {
            get { return m_LineBreakCaseElse; }
            set
            {
                m_LineBreakCaseElse = value;
                m_SqlForm.setLinebreakCaseElse(value);
            }
        }

        public bool LineBreakCaseThen
        {
            get { return m_LineBreakCaseThen; }
            set
            {
                m_LineBreakCaseThen = value;
                m_SqlForm.setLinebreakCaseThen(value);
            }
        }

        public bool LineBreakCaseWhen
        {
            get { return m_LineBreakCaseWhen; }
            set
            {
                m_LineBreakCaseWhen = value;
                m_SqlForm.setLinebreakCaseWhen(value);
            }
        }

        public bool LineBreakJoin
        {
            get { return m_LineBreakJoin; }
            set
            {
                m_LineBreakJoin = value;
                m_SqlForm.setLinebreakJoin(value);
            }
        }

        public bool LineBreakKeyword
        {
            get { return m_LineBreakKeyword; }
            set
            {
                m_LineBreakKeyword = value;
                m_SqlForm.setLinebreakKeyword(value);
            }
        }

        public bool LineNumber
        {
            get { return m_LineNumber; }
            set
            {
                m_LineNumber = value;
                m_SqlForm.setLineNumber(value);
            }
        }

        /// <summary>
        /// Starts as an empty string and is forwarded verbatim to setLowerUpperCaseKeywords. No
        /// splitting or case handling of the text happens in this class.
        /// </summary>
        public string LowerUpperCaseKeywords
        {
            get { return m_LowerUpperCaseKeywords; }
            set
            {
                m_LowerUpperCaseKeywords = value;
                m_SqlForm.setLowerUpperCaseKeywords(value);
            }
        }

        public bool MoveCommaLeft
        {
            get { return m_MoveCommaLeft; }
            set
            {
                m_MoveCommaLeft = value;
                m_SqlForm.setMoveCommaLeft(value);
            }
        }

        /// <summary>
        /// NoFormatEnd and NoFormatStart start as "FORMAT_ON" and "FORMAT_OFF". Together with
        /// NoFormatWanted they are three independent SQLForm calls, and nothing here checks that
        /// the two markers differ or are non-empty.
        /// </summary>
        public string NoFormatEnd
        {
            get { return m_NoFormatEnd; }
            set
            {
                m_NoFormatEnd = value;
                m_SqlForm.setnoFormatEnd(value);
            }
        }

        /// <summary>
        /// Forwarded to setnoFormatStart, with a lowercase n like the other no-format setters.
        /// </summary>
        public string NoFormatStart
        {
            get { return m_NoFormatStart; }
            set
            {
                m_NoFormatStart = value;
                m_SqlForm.setnoFormatStart(value);
            }
        }

        public bool NoFormatWanted
        {
            get { return m_noFormatWanted; }
            set
            {
                m_noFormatWanted = value;
                m_SqlForm.setnoFormatWanted(value);
            }
        }

        /// <summary>
        /// An integer forwarded as given. Both comma counts start at 1, and no lower or upper bound
        /// is enforced here.
        /// </summary>
        public int NumCommas
        {
            get { return m_NumCommas; }
            set
            {
                m_NumCommas = value;
                m_SqlForm.setNumCommas(value);
            }
        }

        public int NumCommasInList
        {
            get { return m_NumCommasInList; }
            set
            {
                m_NumCommasInList = value;
                m_SqlForm.setNumCommasInList(value);
            }
        }

        public bool OneLineSQL
        {
            get { return m_OneLineSQL; }
            set
            {
                m_OneLineSQL = value;
                m_SqlForm.setOneLineSQL(value);
            }
        }

        /// <summary>
        /// Starts at 9999. That is far wider than the SmallSQLWidth start of 80, and both go to
        /// SQLForm unchecked.
        /// </summary>
        public int PageWidth
        {
            get { return m_PageWidth; }
            set
            {
                m_PageWidth = value;
                m_SqlForm.setPageWidth(value);
            }
        }

        public bool Put1SpaceAfterComma
        {
            get { return m_Put1SpaceAfterComma; }
            set
            {
                m_Put1SpaceAfterComma = value;
                m_SqlForm.setPut1SpaceAfterComma(value);
            }
        }

        /// <summary>
        /// The value is a string, not a char, so nothing limits it to one character. It starts as a
        /// single apostrophe.
        /// </summary>
        public string QuoteCharacter
        {
            get { return m_QuoteCharacter; }
            set
            {
                m_QuoteCharacter = value;
                m_SqlForm.setQuoteCharacter(value);
            }
        }

        public bool RemoveBrackets
        {
            get { return m_RemoveBrackets; }
            set
            {
                m_RemoveBrackets = value;
                m_SqlForm.setRemoveBrackets(value);
            }
        }

        public bool ReplaceComment
        {
            get { return m_ReplaceComment; }
            set
            {
                m_ReplaceComment = value;
                m_SqlForm.setReplaceComment(value);
            }
        }

        public bool ReplaceHostVariable
        {
            get { return m_ReplaceHostVariable; }
            set
            {
                m_ReplaceHostVariable = value;
                m_SqlForm.setReplaceHostVariable(value);
            }
        }

        /// <summary>
        /// Starts at 80 and is forwarded through setSmallSQLWidth without any relation check
        /// against PageWidth.
        /// </summary>
        public int SmallSQLWidth
        {
            get { return m_SmallSQLWidth; }
            set
            {
                m_SmallSQLWidth = value;
                m_SqlForm.setSmallSQLWidth(value);
            }
        }

        /// <summary>
        /// Sent as Description text through EnumDescription, so Teradata is sent as "Teradata" and
        /// SQL_Server as "SQL Server".
        /// </summary>
        public SourceSQLLanguageType SourceSQLLanguage
        {
            get { return m_SourceSQLLanguage; }
            set
            {
                m_SourceSQLLanguage = value;
                m_SqlForm.setSourceSQLLanguage(EnumDescription(value));
            }
        }

        public bool SpacesPerLevelDynamic
        {
            get { return m_SpacesPerLevelDynamic; }
            set
            {
                m_SpacesPerLevelDynamic = value;
                m_SqlForm.setSpacesPerLevelDynamic(value);
            }
        }

        /// <summary>
        /// The SP_ properties have their own m_Sp... fields and their own setSP... calls on
        /// SQLForm. Assigning LineBreakBeforeAnd therefore leaves SP_LineBreakBeforeAnd unchanged,
        /// and the other way round.
        /// </summary>
        public bool SP_IndentConditionBracket
        {
            get { return m_SpIndentConditionBracket; }
            set
            {
                m_SpIndentConditionBracket = value;
                m_SqlForm.setSPindentConditionBracket(value);
            }
        }

        public bool SP_IndentParmBracket
        {
            get { return m_SpIndentParmBracket; }
            set
            {
                m_SpIndentParmBracket = value;
                m_SqlForm.setSPindentParmBracket(value);
            }
        }

        /// <summary>
        /// Forwarded to setSPlinebreakAfterAND. It starts as true, as does SP_LineBreakBeforeAnd.
        /// </summary>
        public bool SP_LineBreakAfterAnd
        {
            get { return m_SpLineBreakAfterAnd; }
            set
            {
                m_SpLineBreakAfterAnd = value;
                m_SqlForm.setSPlinebreakAfterAND(value);
            }
        }

        public bool SP_LineBreakAfterCloseConditionBracket
        {
            get { return m_SpLineBreakAfterCloseConditionBracket; }
            set
            {
                m_SpLineBreakAfterCloseConditionBracket = value;
                m_SqlForm.setSPlinebreakAfterCloseConditionBracket(value);
            }
        }

        public bool SP_LineBreakAfterCloseParmBracket
        {
            get { return m_SpLineBreakAfterCloseParmBracket; }
            set
            {
                m_SpLineBreakAfterCloseParmBracket = value;
                m_SqlForm.setSPlinebreakAfterCloseParmBracket(value);
            }
        }

        public bool SP_LineBreakAfterConditionBracket
        {
            get { return m_SpLineBreakAfterConditionBracket; }
            set
            {
                m_SpLineBreakAfterConditionBracket = value;
                m_SqlForm.setSPlinebreakAfterConditionBracket(value);
            }
        }

        public bool SP_LineBreakAfterParmBracket
        {
            get { return m_SpLineBreakAfterParmBracket; }
            set
            {
                m_SpLineBreakAfterParmBracket = value;
                m_SqlForm.setSPlinebreakAfterParmBracket(value);
            }
        }

        public bool SP_LineBreakBeforeAnd
        {
            get { return m_SpLineBreakBeforeAnd; }
            set
            {
                m_SpLineBreakBeforeAnd = value;
                m_SqlForm.setSPlinebreakBeforeAND(value);
            }
        }

        public bool SP_LineBreakBeforeCloseConditionBracket
        {
            get { return m_SpLineBreakBeforeCloseConditionBracket; }
            set
            {
                m_SpLineBreakBeforeCloseConditionBracket = value;
                m_SqlForm.setSPlinebreakBeforeCloseConditionBracket(value);
            }
        }

        public bool SP_LineBreakBeforeCloseParmBracket
        {
            get { return m_SpLineBreakBeforeCloseParmBracket; }
            set
            {
                m_SpLineBreakBeforeCloseParmBracket = value;
                m_SqlForm.setSPlinebreakBeforeCloseParmBracket(value);
            }
        }

        public bool SP_LineBreakBeforeConditionBracket
        {
            get { return m_SpLineBreakBeforeConditionBracket; }
            set
            {
                m_SpLineBreakBeforeConditionBracket = value;
                m_SqlForm.setSPlinebreakBeforeConditionBracket(value);
            }
        }

        public bool SP_LineBreakBeforeParmBracket
        {
            get { return m_SpLineBreakBeforeParmBracket; }
            set
            {
                m_SpLineBreakBeforeParmBracket = value;
                m_SqlForm.setSPlinebreakBeforeParmBracket(value);
            }
        }

        public bool SuppressComment
        {
            get { return m_SuppressComment; }
            set
            {
                m_SuppressComment = value;
                m_SqlForm.setSuppressComment(value);
            }
        }

        /// <summary>
        /// Starts as true in InitializeProperties, while SuppressComment starts as false.
        /// </summary>
        public bool SuppressSpace
        {
            get { return m_SuppressSpace; }
            set
            {
                m_SuppressSpace = value;
                m_SqlForm.setSuppressSpace(value);
            }
        }

        public bool UseEscapeCharacter
        {
            get { return m_UseEscapeCharacter; }
            set
            {
                m_UseEscapeCharacter = value;
                m_SqlForm.setUseEscapeCharacter(value);
            }
        }

        /// <summary>
        /// Starts as "SQL" and is forwarded verbatim. VariableTypes, below, starts as an empty
        /// string.
        /// </summary>
        public string VariableName
        {
            get { return m_VariableName; }
            set
            {
                m_VariableName = value;
                m_SqlForm.setVariableName(value);
            }
        }

        public string VariableTypes
        {
            get { return m_VariableTypes; }
            set
            {
                m_VariableTypes = value;
                m_SqlForm.setVariableTypes(value);
            }
        }

        /// <summary>
        /// Sets the starting value of every option field directly. A starting value changed here
        /// changes what the getters report, and what SaveConfiguration writes if no property has
        /// been set, but this method does not send it to SQLForm. ConfigurationFile is not touched
        /// and stays null.
        /// </summary>
        private void InitializeProperties()
        {
            m_AlignmentAs = true;
            m_AlignmentComma = true;
            m_AlignmentComment = true;
            m_AlignmentConcat = true;
            m_AlignmentDeclaration = true;
            m_AlignmentEqual = true;
            m_AlignmentKeyword = false;
            m_AlignmentOperator = true;
            m_AlignmentPosition = true;
            // The 65 here is the width that the first AlignmentPosition assignment sends along if
            // AlignmentPositionWidth has not been set yet.
            m_AlignmentPositionWidth = 65;
            m_AndOrIndention = false;
            m_AutomaticIndentation = false;
            m_BracketSpaces = BracketSpaceType.UnchangedSpaceInsideBracket;
            // UppercaseForKeywords is the member with value 1, the lowest CaseType value.
            m_Case = CaseType.UppercaseForKeywords;
            m_CaseElseIndention = false;
            m_CaseThenIndention = false;
            m_Color = true;
            m_CommaSpaces = CommaSpaceType.UnchangedSpaceComma;
            m_CommentHostVariable = false;
            m_doubleIndentionMasterKeyword = false;
            m_DoubleLinebreakUnion = true;
            m_EqualSpaces = EqualSpacesType.UnchangedSpaceEqual;
            m_FormatLanguage = FormatLanguageType.SQL;
            m_GraphLevel = false;
            m_IndentCaseBracket = false;
            m_IndentInsertBracket = true;
            // Until IndentionWidth or IndentionTabs is assigned, the getters report 8 columns with
            // spaces rather than tabs.
            m_IndentionWidth = 8;
            m_IndentionTabs = false;
            m_IndentionConditionBracket = true;
            m_IndentionSelectBracket = true;
            m_IndentJoin = false;
            m_IndentJoinOn = false;
            m_IndentParaComment = true;
            m_InitialIndentation = 0;
            m_KeepEmptyLines = false;
            m_LeftAlignParaComment = true;
            m_LinebreakAfterAnd = false;
            m_LineBreakAfterCloseCaseBracket = false;
            m_LineBreakAfterCloseConditionBracket = false;
            m_LineBreakAfterCloseInsertBracket = true;
            m_LineBreakAfterCloseSelectBracket = false;
            m_LineBreakAfterComma = true;
            m_LineBreakAfterConcat = false;
            m_LineBreakAfterConditionBracket = true;
            m_LineBreakAfterOpenCaseBracket = true;
            m_LineBreakAfterOpenInsertBracket = true;
            m_LineBreakAfterSubSelectBracket = true;
            m_LineBreakBeforeAnd = true;
            m_LinebreakBeforeBlockComment = true;
            m_LineBreakBeforeCloseCaseBracket = false;
            m_LineBreakBeforeCloseConditionBracket = false;
            m_LineBreakBeforeCloseInsertBracket = true;
            m_LineBreakBeforeCloseSelectBracket = false;
            m_LineBreakBeforeComma = false;
            m_LineBreakBeforeConcat = true;
            m_LineBreakBeforeConditionBracket = false;
            m_LineBreakBeforeLineComment = false;
            m_LineBreakBeforeOpenCaseBracket = false;
            m_LineBreakBeforeOpenInsertBracket = true;
            m_LineBreakBeforeSelectBracket = true;
            m_LineBreakCase = false;
            m_LineBreakCaseAndOr = true;
            m_LineBreakCaseElse = true;
            m_LineBreakCaseThen = true;
            m_LineBreakCaseWhen = true;
            m_LineBreakJoin = true;
            m_LineBreakKeyword = true;
            m_LineNumber = false;
            // An empty string rather than null, so SaveConfiguration's ToString call on this value
            // succeeds before anything is assigned.
            m_LowerUpperCaseKeywords = string.Empty;
            m_MoveCommaLeft = true;
            m_NoFormatEnd = "FORMAT_ON";
            m_NoFormatStart = "FORMAT_OFF";
            m_noFormatWanted = false;
            m_NumCommas = 1;
            m_NumCommasInList = 1;
            m_OneLineSQL = false;
            // 9999 is the cached page width until PageWidth is assigned or loaded.
            m_PageWidth = 9999;
            m_Put1SpaceAfterComma = false;
            m_QuoteCharacter = "'";
            m_RemoveBrackets = false;
            m_ReplaceComment = false;
            m_ReplaceHostVariable = false;
            m_SmallSQLWidth = 80;
            m_SourceSQLLanguage = SourceSQLLanguageType.Any_SQL;
            m_SpacesPerLevelDynamic = false;
            m_SpIndentConditionBracket = true;
            m_SpIndentParmBracket = false;
            m_SpLineBreakAfterAnd = true;
            m_SpLineBreakAfterCloseConditionBracket = true;
            m_SpLineBreakAfterCloseParmBracket = true;
            m_SpLineBreakAfterConditionBracket = true;
            m_SpLineBreakAfterParmBracket = false;
            m_SpLineBreakBeforeAnd = true;
            m_SpLineBreakBeforeCloseConditionBracket = true;
            m_SpLineBreakBeforeCloseParmBracket = false;
            m_SpLineBreakBeforeConditionBracket = true;
            m_SpLineBreakBeforeParmBracket = true;
            m_SuppressComment = false;
            m_SuppressSpace = true;
            m_UseEscapeCharacter = true;
            m_VariableName = "SQL";
            m_VariableTypes = string.Empty;
        }

        /// <summary>
        /// Passes the input straight to SQLForm.formatSQL, which already holds every option the
        /// setters forwarded. Nothing is returned here; fetch the result afterwards with
        /// GetFormattedSQLString on this same instance. This class does no null or empty check on
        /// the input.
        /// </summary>
        public void FormatSQLString(string UnformattedSQLString)
        {
            m_SqlForm.formatSQL(UnformattedSQLString);
        }

        /// <summary>
        /// Finds the enum member by name through reflection and returns its Description text. A
        /// defined member with a Description returns that text, for example SQL_Server gives "SQL
        /// Server". A defined member without one falls back to its name, for example
        /// CaseType.UppercaseForKeywords gives "UppercaseForKeywords". An undefined numeric value
        /// returns an empty string.
        /// </summary>
        private static string EnumDescription(Enum value)
        {
            // Get the Description attribute value for the enum value
            FieldInfo property = value.GetType().GetField(value.ToString());

            // ToString on an undefined value gives its number, for example "7". No field has that
            // name, so GetField returns null and this branch returns the empty string.
            if (property == null)
                return string.Empty;

            // Only attributes declared on the field itself are read. The cast succeeds because
            // GetCustomAttributes with a type argument returns an array of that attribute type.
            var attributes = (DescriptionAttribute[])property.GetCustomAttributes(typeof(DescriptionAttribute), false);

            // An empty array means the member has no Description, so the member name is used
            // instead.
            return attributes.Length > 0 ? attributes[0].Description : value.ToString();
        }

        /// <summary>
        /// Unboxes a boxed enum straight to int, which the runtime allows for enums whose
        /// underlying type is int, as CaseType's is. CaseType.UppercaseWholeStatement gives 3. A
        /// boxed value that is neither an int nor an int-based enum throws InvalidCastException.
        /// </summary>
        private static int EnumToInt(object EnumObject)
        {
            return (int)EnumObject;
        }

        /// <summary>
        /// Returns whatever SQLForm.getFormattedSQLinstring yields. Call it after FormatSQLString,
        /// because this class keeps no copy of the result and does not track whether formatting has
        /// happened.
        /// </summary>
        public string GetFormattedSQLString()
        {
            return m_SqlForm.getFormattedSQLinstring();
        }

        /// <summary>
        /// Reads every option from an XML file and assigns it through its property, so each value
        /// is both cached and forwarded to SQLForm, in the order below. Parsing is strict by type:
        /// Boolean.Parse for flags, Int32.Parse for numbers, Enum.Parse by member name for enums,
        /// and strings as they are. If any step throws, the options assigned before it stay applied
        /// and the rest keep their previous values.
        /// </summary>
        public void LoadConfiguration(string configurationFile = null)
        {
            // A null or empty argument selects SQLFormatter.Wrapper.xml in the directory that
            // FLibHelper.GetCurrentDirectory reports. Path.Combine inserts a separator between the
            // two parts when one is needed. SaveConfiguration uses the same rule, so both default
            // to the same file.
            if (string.IsNullOrEmpty(configurationFile))
                ConfigurationFile = Path.Combine(FLibHelper.GetCurrentDirectory(), "SQLFormatter.Wrapper.xml");
            else
                ConfigurationFile = configurationFile;

            var xmldoc = new XmlDocument();
            // XmlDocument.Load throws if the file is missing or is not well-formed XML. In that
            // case no option has changed yet, though ConfigurationFile already holds the new path.
            xmldoc.Load(ConfigurationFile);

            // Each lookup uses the XPath /SQLFormatter.Wrapper/Setting[@Name='X'], which selects a
            // Setting child of the root whose Name attribute is X; its inner text is the value, as
            // in <Setting Name="AlignmentAs">True</Setting>. Boolean.Parse accepts True or False
            // in any letter case and ignores surrounding white space, which matches what
            // SaveConfiguration writes through bool.ToString.
            AlignmentAs = Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='AlignmentAs']"));

            AlignmentComma =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='AlignmentComma']"));

            AlignmentComment =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='AlignmentComment']"));

            AlignmentConcat =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='AlignmentConcat']"));

            AlignmentDeclaration =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='AlignmentDeclaration']"));

            AlignmentEqual =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='AlignmentEqual']"));

            AlignmentKeyword =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='AlignmentKeyword']"));

            AlignmentOperator =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='AlignmentOperator']"));

            // AlignmentPosition is assigned before AlignmentPositionWidth, so setAlignmentPosition
            // runs twice. The first call carries the file's flag with the old width, the second
            // carries both file values, and SQLForm ends with the loaded pair.
            AlignmentPosition =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='AlignmentPosition']"));

            // The text must be an integer string. Int32.Parse allows surrounding white space and a
            // sign, but throws FormatException on text such as "65px" and OverflowException beyond
            // the int range.
            AlignmentPositionWidth =
                Int32.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='AlignmentPositionWidth']"));

            AndOrIndention =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='AndOrIndention']"));

            AutomaticIndentation =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='AutomaticIndentation']"));

            // Enum.Parse is case-sensitive here and expects a member name or a number.
            // "OneSpaceAroundBracket" loads, but the description text "oneSpaceAroundBracket"
            // throws ArgumentException. SaveConfiguration writes member names, so the files it
            // writes load back.
            BracketSpaces =
                (BracketSpaceType)Enum.Parse(typeof(BracketSpaceType),
                    FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='BracketSpaces']"));

            // Either the member name or its number works: "LowercaseForKeywords" and "2" both give
            // LowercaseForKeywords. A number outside 1 to 5 still parses and is then sent to
            // setCase unchanged.
            Case = (CaseType)Enum.Parse(typeof(CaseType),
                FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='Case']"));

            CaseElseIndention =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='CaseElseIndention']"));

            CaseThenIndention =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='CaseThenIndention']"));

            Color = Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='Color']"));

            CommaSpaces =
                (CommaSpaceType)Enum.Parse(typeof(CommaSpaceType),
                    FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='CommaSpaces']"));

            CommentHostVariable =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='CommentHostVariable']"));

            DoubleIndentionMasterKeyword =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='DoubleIndentionMasterKeyword']"));

            DoubleLinebreakUnion =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='DoubleLinebreakUnion']"));

            EqualSpaces =
                (EqualSpacesType)Enum.Parse(typeof(EqualSpacesType),
                    FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='EqualSpaces']"));

            // The file must hold, for example, "Java_String_1" and not "Java String(1)". The
            // latter is what SQLForm receives, but Enum.Parse cannot read it.
            FormatLanguage =
                (FormatLanguageType)Enum.Parse(typeof(FormatLanguageType),
                    FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='FormatLanguage']"));

            GraphLevel =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='GraphLevel']"));

            IndentCaseBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='IndentCaseBracket']"));

            IndentInsertBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='IndentInsertBracket']"));

            // IndentionWidth is assigned before IndentionTabs, so setIndention runs twice here.
            // The final call carries the file's width together with the file's tab flag.
            IndentionWidth =
                Int32.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='IndentionWidth']"));

            IndentionTabs =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='IndentionTabs']"));

            IndentionConditionBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='IndentionConditionBracket']"));

            IndentionSelectBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='IndentionSelectBracket']"));

            IndentJoin =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='IndentJoin']"));

            IndentJoinOn =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='IndentJoinOn']"));

            IndentParaComment =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='IndentParaComment']"));

            InitialIndentation =
                Int32.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='InitialIndentation']"));

            KeepEmptyLines =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='KeepEmptyLines']"));

            LeftAlignParaComment =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LeftAlignParaComment']"));

            LinebreakAfterAnd =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LinebreakAfterAnd']"));

            LineBreakAfterCloseCaseBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakAfterCloseCaseBracket']"));

            LineBreakAfterCloseConditionBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakAfterCloseConditionBracket']"));

            LineBreakAfterCloseInsertBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakAfterCloseInsertBracket']"));

            LineBreakAfterCloseSelectBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc,
                    "/SQLFormatter.Wrapper/Setting[@Name='LineBreakAfterCloseSelectBracket']"));

            LineBreakAfterComma =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakAfterComma']"));

            LineBreakAfterConcat =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakAfterConcat']"));

            LineBreakAfterConditionBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakAfterConditionBracket']"));

            LineBreakAfterOpenCaseBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakAfterOpenCaseBracket']"));

            LineBreakAfterOpenInsertBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakAfterOpenInsertBracket']"));

            LineBreakAfterSubSelectBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc,
                    "/SQLFormatter.Wrapper/Setting[@Name='LineBreakAfterSubSelectBracket']"));

            LineBreakBeforeAnd =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakBeforeAnd']"));

            LinebreakBeforeBlockComment =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LinebreakBeforeBlockComment']"));

            LineBreakBeforeCloseCaseBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakBeforeCloseCaseBracket']"));

            LineBreakBeforeCloseConditionBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakBeforeCloseConditionBracket']"));

            LineBreakBeforeCloseInsertBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakBeforeCloseInsertBracket']"));

            LineBreakBeforeCloseSelectBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc,
                    "/SQLFormatter.Wrapper/Setting[@Name='LineBreakBeforeCloseSelectBracket']"));

            LineBreakBeforeComma =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakBeforeComma']"));

            LineBreakBeforeConcat =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakBeforeConcat']"));

            LineBreakBeforeConditionBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakBeforeConditionBracket']"));

            LineBreakBeforeLineComment =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakBeforeLineComment']"));

            LineBreakBeforeOpenCaseBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakBeforeOpenCaseBracket']"));

            LineBreakBeforeOpenInsertBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakBeforeOpenInsertBracket']"));

            LineBreakBeforeSelectBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakBeforeSelectBracket']"));

            LineBreakCase =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakCase']"));

            LineBreakCaseAndOr =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakCaseAndOr']"));

            LineBreakCaseElse =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakCaseElse']"));

            LineBreakCaseThen =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakCaseThen']"));

            LineBreakCaseWhen =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakCaseWhen']"));

            LineBreakJoin =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakJoin']"));

            LineBreakKeyword =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineBreakKeyword']"));

            LineNumber = Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LineNumber']"));

            // String settings skip parsing. The text from the lookup goes straight to the property
            // and on to SQLForm, as with NoFormatEnd, NoFormatStart, QuoteCharacter, VariableName
            // and VariableTypes below.
            LowerUpperCaseKeywords =
                FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='LowerUpperCaseKeywords']");

            MoveCommaLeft =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='MoveCommaLeft']"));

            NoFormatEnd = FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='NoFormatEnd']");

            NoFormatStart = FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='NoFormatStart']");

            NoFormatWanted =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='NoFormatWanted']"));

            // Both comma counts use Int32.Parse, so an empty or non-numeric element text stops the
            // load at this point, with the earlier options already applied.
            NumCommas = Int32.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='NumCommas']"));

            NumCommasInList =
                Int32.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='NumCommasInList']"));

            OneLineSQL = Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='OneLineSQL']"));

            PageWidth = Int32.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='PageWidth']"));

            Put1SpaceAfterComma =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='Put1SpaceAfterComma']"));

            QuoteCharacter =
                FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='QuoteCharacter']");

            RemoveBrackets =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='RemoveBrackets']"));

            ReplaceComment =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='ReplaceComment']"));

            ReplaceHostVariable =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='ReplaceHostVariable']"));

            SmallSQLWidth =
                Int32.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='SmallSQLWidth']"));

            // Expects member names such as "SQL_Server". The description "SQL Server" contains a
            // space, matches no member name and fails to parse.
            SourceSQLLanguage =
                (SourceSQLLanguageType)
                    Enum.Parse(typeof(SourceSQLLanguageType),
                        FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='SourceSQLLanguage']"));

            SpacesPerLevelDynamic =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='SpacesPerLevelDynamic']"));

            // The SP_ keys include the underscore exactly as the property names do, and
            // SaveConfiguration writes the same strings.
            SP_IndentConditionBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='SP_IndentConditionBracket']"));

            SP_IndentParmBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='SP_IndentParmBracket']"));

            SP_LineBreakAfterAnd =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='SP_LineBreakAfterAnd']"));

            SP_LineBreakAfterCloseConditionBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='SP_LineBreakAfterCloseConditionBracket']"));

            SP_LineBreakAfterCloseParmBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='SP_LineBreakAfterCloseParmBracket']"));

            SP_LineBreakAfterConditionBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='SP_LineBreakAfterConditionBracket']"));

            SP_LineBreakAfterParmBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='SP_LineBreakAfterParmBracket']"));

            SP_LineBreakBeforeAnd =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='SP_LineBreakBeforeAnd']"));

            SP_LineBreakBeforeCloseConditionBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc,
                    "/SQLFormatter.Wrapper/Setting[@Name='SP_LineBreakBeforeCloseConditionBracket']"));

            SP_LineBreakBeforeCloseParmBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='SP_LineBreakBeforeCloseParmBracket']"));

            SP_LineBreakBeforeConditionBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc,
                    "/SQLFormatter.Wrapper/Setting[@Name='SP_LineBreakBeforeConditionBracket']"));

            SP_LineBreakBeforeParmBracket =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='SP_LineBreakBeforeParmBracket']"));

            SuppressComment =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='SuppressComment']"));

            SuppressSpace =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='SuppressSpace']"));

            UseEscapeCharacter =
                Boolean.Parse(FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='UseEscapeCharacter']"));

            VariableName =
                FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='VariableName']");

            // VariableTypes is the last assignment. Once it returns, every option listed in
            // SaveConfiguration has been read and forwarded.
            VariableTypes =
                FLibXML.XMLNodeGetInnerText(ref xmldoc, "/SQLFormatter.Wrapper/Setting[@Name='VariableTypes']");
        }

        /// <summary>
        /// Builds a new document from the current property values and overwrites the target file,
        /// so a Setting present in an old file but not written below is lost. Each option becomes a
        /// Setting element under the root, keyed by the same names LoadConfiguration looks up. The
        /// path rule for a null or empty argument is the same as in LoadConfiguration.
        /// </summary>
        public void SaveConfiguration(string configurationFile = null)
        {
            if (string.IsNullOrEmpty(configurationFile))
                ConfigurationFile = Path.Combine(FLibHelper.GetCurrentDirectory(), "SQLFormatter.Wrapper.xml");
            else
                ConfigurationFile = configurationFile;

            // Creates a fresh document rooted at SQLFormatter.Wrapper, the root name that every
            // XPath in LoadConfiguration starts from.
            XmlDocument xmldoc = FLibXML.XMLDocumentNew("SQLFormatter.Wrapper");

            // bool.ToString writes "True" or "False", which Boolean.Parse reads back. The
            // "Name=AlignmentAs" string carries the key that LoadConfiguration matches with
            // [@Name='AlignmentAs'].
            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", AlignmentAs.ToString(), new[]{"Name=AlignmentAs"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", AlignmentComma.ToString(), new[]{"Name=AlignmentComma"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", AlignmentComment.ToString(), new[]{"Name=AlignmentComment"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", AlignmentConcat.ToString(), new[]{"Name=AlignmentConcat"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", AlignmentDeclaration.ToString(), new[]{"Name=AlignmentDeclaration"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", AlignmentEqual.ToString(), new[]{"Name=AlignmentEqual"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", AlignmentKeyword.ToString(), new[]{"Name=AlignmentKeyword"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", AlignmentOperator.ToString(), new[]{"Name=AlignmentOperator"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", AlignmentPosition.ToString(), new[]{"Name=AlignmentPosition"});

            // Integers are written with ToString, which gives plain digits such as "65" for
            // ordinary values, and Int32.Parse reads them back.
            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", AlignmentPositionWidth.ToString(), new[]{"Name=AlignmentPositionWidth"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", AndOrIndention.ToString(), new[]{"Name=AndOrIndention"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", AutomaticIndentation.ToString(), new[]{"Name=AutomaticIndentation"});

            // Enum values are written with ToString, which gives the member name such as
            // "UnchangedSpaceInsideBracket", not the Description sent to SQLForm. That is the form
            // Enum.Parse expects when loading.
            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", BracketSpaces.ToString(), new[]{"Name=BracketSpaces"});

            // Case is also written by name, for example "UppercaseForKeywords" rather than 1. An
            // undefined value such as (CaseType)9 is written as "9", which Enum.Parse also
            // accepts.
            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", Case.ToString(), new[]{"Name=Case"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", CaseElseIndention.ToString(), new[]{"Name=CaseElseIndention"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", CaseThenIndention.ToString(), new[]{"Name=CaseThenIndention"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", Color.ToString(), new[]{"Name=Color"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", CommaSpaces.ToString(), new[]{"Name=CommaSpaces"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", CommentHostVariable.ToString(), new[]{"Name=CommentHostVariable"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", DoubleIndentionMasterKeyword.ToString(), new[]{"Name=DoubleIndentionMasterKeyword"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", DoubleLinebreakUnion.ToString(), new[]{"Name=DoubleLinebreakUnion"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", EqualSpaces.ToString(), new[]{"Name=EqualSpaces"});

            // FormatLanguage is written as its member name, such as "CSharp_StringBuilder_1", not
            // as the Description text.
            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", FormatLanguage.ToString(), new[]{"Name=FormatLanguage"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", GraphLevel.ToString(), new[]{"Name=GraphLevel"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", IndentCaseBracket.ToString(), new[]{"Name=IndentCaseBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", IndentInsertBracket.ToString(), new[]{"Name=IndentInsertBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", IndentionWidth.ToString(), new[]{"Name=IndentionWidth"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", IndentionTabs.ToString(), new[]{"Name=IndentionTabs"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", IndentionConditionBracket.ToString(), new[]{"Name=IndentionConditionBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", IndentionSelectBracket.ToString(), new[]{"Name=IndentionSelectBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", IndentJoin.ToString(), new[]{"Name=IndentJoin"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", IndentJoinOn.ToString(), new[]{"Name=IndentJoinOn"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", IndentParaComment.ToString(), new[]{"Name=IndentParaComment"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", InitialIndentation.ToString(), new[]{"Name=InitialIndentation"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", KeepEmptyLines.ToString(), new[]{"Name=KeepEmptyLines"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LeftAlignParaComment.ToString(), new[]{"Name=LeftAlignParaComment"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LinebreakAfterAnd.ToString(), new[]{"Name=LinebreakAfterAnd"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakAfterCloseCaseBracket.ToString(), new[]{"Name=LineBreakAfterCloseCaseBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakAfterCloseConditionBracket.ToString(), new[]{"Name=LineBreakAfterCloseConditionBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakAfterCloseInsertBracket.ToString(), new[]{"Name=LineBreakAfterCloseInsertBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakAfterCloseSelectBracket.ToString(), new[]{"Name=LineBreakAfterCloseSelectBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakAfterComma.ToString(), new[]{"Name=LineBreakAfterComma"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakAfterConcat.ToString(), new[]{"Name=LineBreakAfterConcat"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakAfterConditionBracket.ToString(), new[]{"Name=LineBreakAfterConditionBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakAfterOpenCaseBracket.ToString(), new[]{"Name=LineBreakAfterOpenCaseBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakAfterOpenInsertBracket.ToString(), new[]{"Name=LineBreakAfterOpenInsertBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakAfterSubSelectBracket.ToString(), new[]{"Name=LineBreakAfterSubSelectBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakBeforeAnd.ToString(), new[]{"Name=LineBreakBeforeAnd"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LinebreakBeforeBlockComment.ToString(), new[]{"Name=LinebreakBeforeBlockComment"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakBeforeCloseCaseBracket.ToString(), new[]{"Name=LineBreakBeforeCloseCaseBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakBeforeCloseConditionBracket.ToString(), new[]{"Name=LineBreakBeforeCloseConditionBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakBeforeCloseInsertBracket.ToString(), new[]{"Name=LineBreakBeforeCloseInsertBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakBeforeCloseSelectBracket.ToString(), new[]{"Name=LineBreakBeforeCloseSelectBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakBeforeComma.ToString(), new[]{"Name=LineBreakBeforeComma"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakBeforeConcat.ToString(), new[]{"Name=LineBreakBeforeConcat"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakBeforeConditionBracket.ToString(), new[]{"Name=LineBreakBeforeConditionBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakBeforeLineComment.ToString(), new[]{"Name=LineBreakBeforeLineComment"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakBeforeOpenCaseBracket.ToString(), new[]{"Name=LineBreakBeforeOpenCaseBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakBeforeOpenInsertBracket.ToString(), new[]{"Name=LineBreakBeforeOpenInsertBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakBeforeSelectBracket.ToString(), new[]{"Name=LineBreakBeforeSelectBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakCase.ToString(), new[]{"Name=LineBreakCase"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakCaseAndOr.ToString(), new[]{"Name=LineBreakCaseAndOr"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakCaseElse.ToString(), new[]{"Name=LineBreakCaseElse"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakCaseThen.ToString(), new[]{"Name=LineBreakCaseThen"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakCaseWhen.ToString(), new[]{"Name=LineBreakCaseWhen"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakJoin.ToString(), new[]{"Name=LineBreakJoin"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineBreakKeyword.ToString(), new[]{"Name=LineBreakKeyword"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LineNumber.ToString(), new[]{"Name=LineNumber"});

            // ToString on a string returns the same string, but it throws NullReferenceException
            // if the property was set to null. The same holds for NoFormatEnd, NoFormatStart,
            // QuoteCharacter, VariableName and VariableTypes below.
            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", LowerUpperCaseKeywords.ToString(), new[]{"Name=LowerUpperCaseKeywords"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", MoveCommaLeft.ToString(), new[]{"Name=MoveCommaLeft"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", NoFormatEnd.ToString(), new[]{"Name=NoFormatEnd"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", NoFormatStart.ToString(), new[]{"Name=NoFormatStart"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", NoFormatWanted.ToString(), new[]{"Name=NoFormatWanted"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", NumCommas.ToString(), new[]{"Name=NumCommas"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", NumCommasInList.ToString(), new[]{"Name=NumCommasInList"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", OneLineSQL.ToString(), new[]{"Name=OneLineSQL"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", PageWidth.ToString(), new[]{"Name=PageWidth"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", Put1SpaceAfterComma.ToString(), new[]{"Name=Put1SpaceAfterComma"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", QuoteCharacter.ToString(), new[]{"Name=QuoteCharacter"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", RemoveBrackets.ToString(), new[]{"Name=RemoveBrackets"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", ReplaceComment.ToString(), new[]{"Name=ReplaceComment"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", ReplaceHostVariable.ToString(), new[]{"Name=ReplaceHostVariable"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SmallSQLWidth.ToString(), new[]{"Name=SmallSQLWidth"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SourceSQLLanguage.ToString(), new[]{"Name=SourceSQLLanguage"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SpacesPerLevelDynamic.ToString(), new[]{"Name=SpacesPerLevelDynamic"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SP_IndentConditionBracket.ToString(), new[]{"Name=SP_IndentConditionBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SP_IndentParmBracket.ToString(), new[]{"Name=SP_IndentParmBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SP_LineBreakAfterAnd.ToString(), new[]{"Name=SP_LineBreakAfterAnd"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SP_LineBreakAfterCloseConditionBracket.ToString(), new[]{"Name=SP_LineBreakAfterCloseConditionBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SP_LineBreakAfterCloseParmBracket.ToString(), new[]{"Name=SP_LineBreakAfterCloseParmBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SP_LineBreakAfterConditionBracket.ToString(), new[]{"Name=SP_LineBreakAfterConditionBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SP_LineBreakAfterParmBracket.ToString(), new[]{"Name=SP_LineBreakAfterParmBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SP_LineBreakBeforeAnd.ToString(), new[]{"Name=SP_LineBreakBeforeAnd"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SP_LineBreakBeforeCloseConditionBracket.ToString(), new[]{"Name=SP_LineBreakBeforeCloseConditionBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SP_LineBreakBeforeCloseParmBracket.ToString(), new[]{"Name=SP_LineBreakBeforeCloseParmBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SP_LineBreakBeforeConditionBracket.ToString(), new[]{"Name=SP_LineBreakBeforeConditionBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SP_LineBreakBeforeParmBracket.ToString(), new[]{"Name=SP_LineBreakBeforeParmBracket"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SuppressComment.ToString(), new[]{"Name=SuppressComment"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", SuppressSpace.ToString(), new[]{"Name=SuppressSpace"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", UseEscapeCharacter.ToString(), new[]{"Name=UseEscapeCharacter"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", VariableName.ToString(), new[]{"Name=VariableName"});

            FLibXML.XMLNodeAdd(ref xmldoc, "/SQLFormatter.Wrapper", "Setting", VariableTypes.ToString(), new[]{"Name=VariableTypes"});

            // Save creates or overwrites the file. A failure such as a missing directory or denied
            // access surfaces as an exception after ConfigurationFile has already been updated.
            xmldoc.Save(ConfigurationFile);
        }

        /// <summary>
        /// Looks for the missing assembly among this assembly's embedded resources, under the name
        /// &lt;this assembly's simple name&gt;.Resources.&lt;requested simple name&gt;.dll.
        /// AssemblyName.Name drops the culture and key parts of the request. If this assembly were
        /// named Wrap and the request were "Engine, Culture=neutral, PublicKeyToken=null", the
        /// lookup would be for "Wrap.Resources.Engine.dll".
        /// </summary>
        private static Assembly ResolveAssembly(object sender, ResolveEventArgs args)
        {
            // This handler is called only when the common language runtime tries to bind to the assembly and fails.
            Assembly thisAssembly = Assembly.GetExecutingAssembly();
            // Manifest resource names are matched exactly, so the embedded file name must match
            // the requested simple name letter for letter.
            String resourceName = thisAssembly.GetName().Name + ".Resources." + new AssemblyName(args.Name).Name + ".dll";

            using (var stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName))
            {
                // Returning null tells the runtime this handler has no answer, so other handlers
                // or the original load failure take over. This covers requests for any assembly
                // that has no matching resource.
                if (stream == null)
                    return null;

                // The buffer is sized to the whole resource so that the full DLL image can be
                // loaded from memory.
                var assemblyData = new Byte[stream.Length];
                stream.Read(assemblyData, 0, assemblyData.Length);
                // Assembly.Load with a byte array loads the image from memory, so the resulting
                // assembly has no file location on disk. The using block disposes the resource
                // stream once this returns.
                return Assembly.Load(assemblyData);
            }
        }
    }
}
