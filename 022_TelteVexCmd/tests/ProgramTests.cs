/*
 * Calls the program's non-public static Main by reflection with a command it doesn't know, then
 * reads the static option properties that argument parsing filled. The input file has a Key in two
 * sections, so the assertions also show which section is read.
 */
using System;
using System.IO;
using System.Reflection;
using Xunit;

namespace TelteVexCmd.Tests
{
    /// <summary>
    /// Runs TelteVexCmd's Main with an unknown command, so no interface call is made; the log
    /// file (-l) shows what the options and the input file (-i) gave.
    /// </summary>
    public class ProgramTests : IDisposable
    {
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "TelteVexCmdTests" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// throwOnError true makes a missing program assembly fail at construction instead of
        /// giving null.
        /// </summary>
        private readonly Type _program = Type.GetType("TelteVexCmd.Program, TelteVexCmd", true);

        public ProgramTests()
        {
            Directory.CreateDirectory(_dir);
            File.WriteAllText(Path.Combine(_dir, "in.ini"), "[Other]\r\nKey=falsch\r\n[TelteVexCmd]\r\nKey=<patient nr=\"7\"/>\r\nData=<patient name=\"Meier\"/>\r\n");
        }

        public void Dispose()
        {
            Directory.Delete(_dir, true);
        }

        private int Run(params string[] args)
        {
            // Clears every option property first, since these statics keep their values from an
            // earlier Main call in the same process.
            foreach (var name in new[] { "Data", "Key", "InputFile", "LogFile", "NewKey", "Proc", "Query", "SpIni", "XmlFile" })
            {
                _program.GetProperty(name, BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, null);
            }
            // Main's return value is the exit code; an exception inside Main reaches the test
            // wrapped in TargetInvocationException.
            return (int)_program.GetMethod("Main", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, new object[] { args });
        }

        private string Get(string name)
        {
            return (string)_program.GetProperty(name, BindingFlags.NonPublic | BindingFlags.Static).GetValue(null);
        }

        [Fact]
        public void ReadsKeyAndDataFromTheInputFile()
        {
            var log = Path.Combine(_dir, "log.txt");

            // The unknown command still returns 0, and Key and Data come from the [TelteVexCmd]
            // section, not from [Other].
            Assert.Equal(0, Run("-p", "keiner", "-i", Path.Combine(_dir, "in.ini"), "-l", log));

            Assert.Equal("<patient nr=\"7\"/>", Get("Key"));
            Assert.Equal("<patient name=\"Meier\"/>", Get("Data"));
            Assert.Contains("Key=<patient nr=\"7\"/>", File.ReadAllText(log));
        }

        [Fact]
        public void DataGivenOnTheCommandLineSkipsTheInputFile()
        {
            var log = Path.Combine(_dir, "log.txt");

            // The long forms -proc and -data are accepted as well; with data given on the command
            // line, the input file isn't read and no log file appears.
            Assert.Equal(0, Run("-proc", "keiner", "-data", "<x/>", "-k", "<k/>", "-i", Path.Combine(_dir, "in.ini"), "-l", log));

            Assert.Equal("<x/>", Get("Data"));
            Assert.Equal("<k/>", Get("Key"));
            Assert.False(File.Exists(log));
        }
    }
}
