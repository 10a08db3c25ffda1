/*
 * Each test runs SQLFormat on SQL text and checks the output: line breaks, keyword and
 * whole-statement casing, unparsable input, and settings files. The Format helper calls
 * FormatSQLString and then reads GetFormattedSQLString. The tests that use settings files write to
 * temporary files and delete them in a finally block.
 */
using System;
using System.IO;
using SQLFormatter.Wrapper;
using Xunit;

namespace SQLFormatter.Wrapper.Tests
{
    public class SQLFormatTests
    {
        private const string Sql = "select id, name from customers where id = 1 and name = 'Bob'";

        private static string Format(SQLFormat formatter, string sql = Sql)
        {
            formatter.FormatSQLString(sql);
            // CRLF becomes LF so the "\n" assertions hold whichever line ending the formatter
            // writes.
            return formatter.GetFormattedSQLString().Replace("\r\n", "\n");
        }

        [Fact]
        public void FormatsWithKeywordsUpperAndLinesBrokenAtKeywordsCommasAndAnd()
        {
            string formatted = Format(new SQLFormat());

            Assert.StartsWith("SELECT id,\n", formatted);
            Assert.Contains("\nFROM customers\n", formatted);
            Assert.Contains("\nWHERE id = 1\n", formatted);
            // AND may be indented by any amount of whitespace, so this checks with a pattern
            // rather than an exact string.
            Assert.Matches(@"\n\s+AND name = 'Bob'", formatted);
        }

        [Fact]
        public void UppercaseWholeStatementLeavesStringLiteralsAlone()
        {
            var formatter = new SQLFormat { Case = SQLFormat.CaseType.UppercaseWholeStatement };

            // The identifier becomes NAME while the quoted 'Bob' keeps its case.
            Assert.Contains("NAME = 'Bob'", Format(formatter));
        }

        [Fact]
        public void SqlThatDoesNotParseComesBackAsGiven()
        {
            // SQL that fails to parse comes back character for character as it was given.
            Assert.Equal("selec oops from", Format(new SQLFormat(), "selec oops from"));
        }

        [Fact]
        public void SavedSettingsLoadIntoANewFormatterAndChangeItsOutput()
        {
            string file = Path.GetTempFileName();
            try
            {
                // The expected one-line, lowercase result later shows that Case and OneLineSQL
                // both came back through the file.
                var saved = new SQLFormat { Case = SQLFormat.CaseType.LowercaseForKeywords, OneLineSQL = true, VariableName = "a=b" };
                saved.SaveConfiguration(file);

                var loaded = new SQLFormat();
                loaded.LoadConfiguration(file);

                // A value that contains '=' must come back from the file unchanged.
                Assert.Equal("a=b", loaded.VariableName);
                Assert.Equal("select id, name from customers where id = 1 and name = 'Bob';", Format(loaded));
            }
            finally
            {
                File.Delete(file);
            }
        }

        [Fact]
        public void LoadsTheDefaultSettingsFileShippedBesideTheLibrary()
        {
            // The Case set here is replaced by the file's UppercaseForKeywords, so the output
            // matches a default formatter.
            var formatter = new SQLFormat { Case = SQLFormat.CaseType.LowercaseForKeywords };
            formatter.LoadConfiguration();

            Assert.Equal("SQLFormatter.Wrapper.xml", Path.GetFileName(formatter.ConfigurationFile));
            Assert.Equal(SQLFormat.CaseType.UppercaseForKeywords, formatter.Case);
            Assert.Equal(Format(new SQLFormat()), Format(formatter));
        }

        [Fact]
        public void SettingsFileWithoutASettingFailsToLoad()
        {
            string file = Path.GetTempFileName();
            try
            {
                // The file holds a single setting, which is enough to make LoadConfiguration throw
                // FormatException.
                File.WriteAllText(file, "<SQLFormatter.Wrapper><Setting Name=\"AlignmentAs\">True</Setting></SQLFormatter.Wrapper>");

                Assert.Throws<FormatException>(() => new SQLFormat().LoadConfiguration(file));
            }
            finally
            {
                File.Delete(file);
            }
        }
    }
}
