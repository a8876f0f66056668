/*
 * Names of the SPACE.INI file, its sections and its keys, used by Reader to locate the configured
 * directories.
 */
namespace ALVIMEX.InSitu.Ini
{
	public class Const
	{
		/// <summary>
		/// These are static fields, not const, so assigning one elsewhere changes every later
		/// lookup that uses it.
		/// </summary>
		public static string FileNameSpaceIni = "SPACE.INI";

		public static string SectionInSitu = "InSitu";

		public static string SectionInSituCad = "InSituCad";

		public static string SectionDicoTools = "DicoTools";

		public static string KeyAlkDir = "AlkDir";

		public static string KeyCatalogsDir = "CatalogsDir";

		public static string KeyScenesDir = "ScenesDir";

		public static string KeyDocDir = "DocDir";

		public static string KeyDocDirMulti = "DocDirMulti";

		public static string KeyDicoToolsPush = "Push";

		public static string KeyDicoToolsPull = "Pull";

		public static string KeyDicoToolsLastFile = "LastFile";

		public static string KeyDicoToolsUser = "User";
	}
}
