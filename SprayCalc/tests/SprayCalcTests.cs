/*
 * Each test runs the built SprayCalc executable under mono in its own temp folder, which holds an
 * inputs file naming a library and no Model, then checks the console text and the CSV written. The
 * constructor creates the folder and Dispose deletes it with its contents. Run uses it as working
 * directory, so the relative names passed as arguments resolve there.
 */
using System;
using System.Diagnostics;
using System.IO;
using Xunit;

namespace SprayCalcTests
{
public class SprayCalcTests : IDisposable
{
    // A .taginp as the window saves it: the library's name, no Model.
    const string Inputs = "<?xml version=\"1.0\"?>\n<InputData><Library>bcpcmedium</Library><Env /><Profile /></InputData>";

    readonly string folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());

    public SprayCalcTests()
    {
        Directory.CreateDirectory(folder);
        File.WriteAllText(Path.Combine(folder, "inputs.taginp"), Inputs);
    }

    public void Dispose()
    {
        Directory.Delete(folder, true);
    }

    // Runs the built SprayCalc.exe under Mono, as its users do, and returns what it printed.
    string Run(params string[] args)
    {
        string exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SprayCalc.exe");
        ProcessStartInfo start = new ProcessStartInfo("mono", "\"" + exe + "\" " + string.Join(" ", args)) {
            UseShellExecute = false, RedirectStandardOutput = true, WorkingDirectory = folder
        };
        // MONO_IOMAP=all lets Mono accept the backslash that fetchInputData puts in the library
        // path.
        start.EnvironmentVariables["MONO_IOMAP"] = "all";
        using (Process process = Process.Start(start)) {
            string output = process.StandardOutput.ReadToEnd();
            process.WaitForExit();
            // Trim drops the newline Console.WriteLine adds, so messages compare exactly.
            return output.Trim();
        }
    }

    string Variants(string text)
    {
        File.WriteAllText(Path.Combine(folder, "variants.csv"), text);
        return "variants.csv";
    }

    [Fact]
    public void EachVariantsRowGivesALineOfGroundDeposits()
    {
        // Empty output means no message was printed, so every row ran.
        Assert.Equal("", Run("inputs.taginp", Variants("ws3m,dropmax\n2,10\n5,10\n"), "output.csv"));

        string[] lines = File.ReadAllLines(Path.Combine(folder, "output.csv"));
        Assert.Equal(2, lines.Length);
        // One value a pole of the default profile's 10, and one past the last.
        Assert.Equal(11, lines[0].Split(',').Length);
        Assert.True(float.Parse(lines[0].Split(',')[0]) > 0);
        Assert.NotEqual(lines[0], lines[1]);
    }

    [Fact]
    public void BadArgumentsAndRowsAreReported()
    {
        Assert.StartsWith("Usage: SprayCalc", Run("inputs.taginp"));
        // The variants file exists here, so only the input check can fail.
        Assert.Equal("Could not find input file : missing.taginp", Run("missing.taginp", Variants("h\n0.5\n"), "o.csv"));
        Assert.Equal("Could not find variants file : missing.csv", Run("inputs.taginp", "missing.csv", "o.csv"));
        // Three columns against two header fields make populateData throw, and Main prints the
        // message.
        Assert.Equal("Wrong number of inputs in line of input file:\r\n\t2,10,3",
            Run("inputs.taginp", Variants("ws3m,dropmax\n2,10,3\n"), "o.csv"));
        // The header is checked before any row is read.
        Assert.Equal("Could not find field: bogus", Run("inputs.taginp", Variants("ws3m,bogus\n2,10\n"), "o.csv"));
    }
}
}
