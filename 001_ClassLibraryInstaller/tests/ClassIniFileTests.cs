/*
 * Checks ClassIniFile against a temporary file: written strings and integers read back, and
 * missing sections or keys yield empty or default values. It also checks that the parameterless
 * constructor writes to an .ini beside the assembly.
 */
using System;
using System.IO;
using ClassLibraryInstaller;
using Xunit;

public class ClassIniFileTests
{
    /// <summary>
    /// xUnit builds a new class instance per test, so each test gets its own unique file that
    /// starts out absent.
    /// </summary>
    private ClassIniFile IniFile = new ClassIniFile(Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".ini"));

    [Fact]
    public void ValuesWrittenComeBack()
    {
        Assert.NotEqual(0, IniFile.SetString("Main", "Name", "x"));
        IniFile.SetString("Other", "Name", "y");
        IniFile.SetInt("Main", "Count", -7);
        // Differently cased names overwrite Main/Name, and the padded value reads back trimmed.
        IniFile.SetString("main", "NAME", " a b ");
        Assert.Equal("a b", IniFile.GetString("Main", "Name"));
        Assert.Equal("y", IniFile.GetString("Other", "Name"));
        Assert.Equal(-7, IniFile.GetInt("Main", "Count"));
    }

    [Fact]
    public void MissingSectionOrKeyGivesDefaults()
    {
        Assert.Equal(0, IniFile.GetInt("Main", "Count"));
        IniFile.SetInt("Main", "Count", 3);
        Assert.Equal("", IniFile.GetString("Main", "Name"));
        Assert.Equal(0, IniFile.GetInt("Other", "Count"));
        // Name is absent here, so the given default -1 comes back.
        Assert.Equal(-1, IniFile.GetIntDef("Main", "Name", -1));
    }

    [Fact]
    public void ParameterlessConstructorUsesIniBesideAssembly()
    {
        new ClassIniFile().SetString("Main", "Name", "x");
        var v_Path = Path.ChangeExtension(typeof(ClassIniFile).Assembly.Location, "ini");
        Assert.Equal("x", new ClassIniFile(v_Path).GetString("Main", "Name"));
    }
}
