/*
 * Reads and writes integer and string settings in one INI file through the Windows private-profile
 * functions in KERNEL32. Each instance holds a single file path, either passed in or derived from
 * the executing assembly's location. Every getter and setter hands that path to the native call
 * together with the section and key names.
 */
using System;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;
using System.Text;

namespace ClassLibraryInstaller
{
    public class ClassIniFile
    {
        private string IniFilePath;

        [DllImport("KERNEL32.DLL", EntryPoint = "WritePrivateProfileString")]
        public static extern int WritePrivateProfileString(string lpAppName, string lpKeyName, string lpString, string lpFileName);
        [DllImport("KERNEL32.DLL", EntryPoint = "GetPrivateProfileString", CharSet = CharSet.Auto)]
        public static extern int GetPrivateProfileString(string lpAppName, string lpKeyName, string lpDefault, StringBuilder lpReturnedString, int nSize, string lpFileName);
        [DllImport("KERNEL32.DLL", EntryPoint = "GetPrivateProfileInt", CharSet = CharSet.Auto)]
        public static extern int GetPrivateProfileInt(string lpAppName, string lpKeyName, int nDefault, string lpFileName);

        public ClassIniFile(string pIniFilePath)
        {
            IniFilePath = pIniFilePath;
        }

        public ClassIniFile()
        {
            var AssemblyPath = System.Reflection.Assembly.GetExecutingAssembly().Location;
            // Keeps the path up to and including its last dot, so C:\app\Lib.dll becomes
            // C:\app\Lib. and then C:\app\Lib.ini; with no dot the length is zero and the path is
            // just ini.
            AssemblyPath = Strings.Mid(AssemblyPath, 1, AssemblyPath.LastIndexOf(".") + 1);
            AssemblyPath = AssemblyPath + "ini";
            IniFilePath = AssemblyPath;
        }

        public int GetInt(string pAppName, string pKeyName)
        {
            int v_ValeurRetour;
            // A missing section or key yields 0, the default passed here.
            v_ValeurRetour = GetPrivateProfileInt(pAppName, pKeyName, 0, IniFilePath);
            return v_ValeurRetour;
        }

        public int GetIntDef(string pAppName, string pKeyName, int pDefaultValue)
        {
            int v_ValeurRetour;
            v_ValeurRetour = GetPrivateProfileInt(pAppName, pKeyName, pDefaultValue, IniFilePath);
            return v_ValeurRetour;
        }

        public string GetString(string pAppName, string pKeyName)
        {
            StringBuilder v_Buffer = new StringBuilder();
            // The 512-character buffer includes the terminating null, so longer values come back
            // cut short; a missing key returns the empty default.
            v_Buffer.Capacity = 512;
            GetPrivateProfileString(pAppName, pKeyName, "", v_Buffer, v_Buffer.Capacity, IniFilePath);
            return v_Buffer.ToString();
        }

        public int SetInt(string pAppName, string pKeyName, int pIntValue)
        {
            int v_ValeurRetour;
            // Stored as decimal text, so GetInt can read it back.
            v_ValeurRetour = WritePrivateProfileString(pAppName, pKeyName, pIntValue.ToString(), IniFilePath);
            return v_ValeurRetour;
        }

        public int SetString(string pAppName, string pKeyName, string pStringValue)
        {
            int v_ValeurRetour;
            v_ValeurRetour = WritePrivateProfileString(pAppName, pKeyName, pStringValue, IniFilePath);
            return v_ValeurRetour;
        }
    }
}
