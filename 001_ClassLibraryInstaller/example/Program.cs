using System;
using ClassLibraryInstaller;

/// <summary>
/// Example: FILE SECTION KEY [VALUE] writes VALUE when given, then prints the key's string and integer.
/// </summary>
class Program
{
    static void Main(string[] pArgs)
    {
        var v_IniFile = new ClassIniFile(pArgs[0]);
        if (pArgs.Length > 3)
            v_IniFile.SetString(pArgs[1], pArgs[2], pArgs[3]);
        Console.WriteLine(v_IniFile.GetString(pArgs[1], pArgs[2]));
        Console.WriteLine(v_IniFile.GetIntDef(pArgs[1], pArgs[2], -1));
    }
}
