/*
 * Reads directory paths out of an IniFile and reports whether the configured locations exist. Each
 * accessor looks up one key in a fixed section. Diagnostic loads the file once, then feeds that
 * same IniFile to three of the accessors.
 */
using ALVIMEX.Config;
using ALVIMEX.InSitu.Ini;
using ALVIMEX.IO;
using ALVIMEX.StringTools;

namespace ALVIMEX.InSitu.Ini
{
	public class Reader
	{
		/// <summary>
		/// Returns four lines in a fixed order: the ini file itself, then AlkDir, CatalogsDir and
		/// ScenesDir. Each line reads as the bracketed key, " = ", then the Diagnostic text of that
		/// file or directory. DocDir and DocDirMulti are not checked.
		/// </summary>
		public static string[] Diagnostic(string inSituIniFilePath)
		{
			IniFile iniFile = new IniFile(inSituIniFilePath);
			return new string[]
			{
				Format.Bracketed(Const.FileNameSpaceIni) + " = " + new File(iniFile.Path).Diagnostic(),
				Format.Bracketed(Const.KeyAlkDir) + " = " + new ALVIMEX.IO.Directory(Reader.AlkDir(iniFile)).Diagnostic(),
				Format.Bracketed(Const.KeyCatalogsDir) + " = " + new ALVIMEX.IO.Directory(Reader.CatalogDir(iniFile)).Diagnostic(),
				Format.Bracketed(Const.KeyScenesDir) + " = " + new ALVIMEX.IO.Directory(Reader.ScenesDir(iniFile)).Diagnostic()
			};
		}

		public static string AlkDir(IniFile spaceIni)
		{
			// Unlike the other keys, AlkDir is read from the InSituCad section rather than InSitu.
			return spaceIni.GetStringValue(Const.SectionInSituCad, Const.KeyAlkDir);
		}

		public static string CatalogDir(IniFile spaceIni)
		{
			return spaceIni.GetStringValue(Const.SectionInSitu, Const.KeyCatalogsDir);
		}

		public static string ScenesDir(IniFile spaceIni)
		{
			return spaceIni.GetStringValue(Const.SectionInSitu, Const.KeyScenesDir);
		}

		public static string DocDir(IniFile spaceIni)
		{
			return spaceIni.GetStringValue(Const.SectionInSitu, Const.KeyDocDir);
		}

		public static string DocDirMulti(IniFile spaceIni)
		{
			return spaceIni.GetStringValue(Const.SectionInSitu, Const.KeyDocDirMulti);
		}
	}
}
