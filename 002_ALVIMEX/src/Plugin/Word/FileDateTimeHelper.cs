using System;
using System.IO;
using ALVIMEX.SDKComponent;

namespace ALVIMEX.Plugin.Word
{
	/// <summary>
	/// File date time helper.
	/// </summary>
	public class FileDateTimeHelper
	{
		/// <summary>
		/// Determines if file is up to date.
		/// </summary>
		/// <returns><c>true</c>, if the file is up to date, <c>false</c> otherwise.</returns>
		/// <param name="sceneComponent">Scene component.</param>
		/// <param name="path">Path of file to check status.</param>
		public static bool IsUpToDate(SceneComponent sceneComponent, string path)
		{
			// A missing file always counts as out of date.
			if (!ALVIMEX.IO.Path.FilePathExists(path, false))
				return false;

			DateTime fileTime = File.GetLastWriteTime(path);
			DateTime sceneTime = sceneComponent.UpdateTime;
			// This is an exact DateTime equality, so even a sub-second difference makes the file
			// out of date.
			return (fileTime.Equals(sceneTime));
		}

		/// <summary>
		/// Sets file date according to scene date.
		/// </summary>
		/// <param name="sceneComponent">Scene component.</param>
		/// <param name="path">Path of file to check status.</param>
		public static void SetIsUpToDate(SceneComponent sceneComponent, string path)
		{
			// A missing file is skipped silently, so the method can be called for optional
			// outputs.
			if (!ALVIMEX.IO.Path.FilePathExists(path, false))
				return;

			DateTime sceneTime = sceneComponent.UpdateTime;
			File.SetLastWriteTime(path, sceneTime.ToUniversalTime());
		}

		/// <summary>
		/// Synchronizes file date (identified by an DOC path), with scene document's date.
		/// </summary>
		/// <param name="sceneComponent">Scene component.</param>
		/// <param name="docFilePath">Path of document file.</param>
		public static void SynchronizeFileDateWithScene(SceneComponent sceneComponent, string docFilePath)
		{
			// Only the siblings that share the document's base name are stamped, for example
			// report.doc gives report.pdf, report.dot and report.dotx. The .doc file itself is
			// left untouched.
			string pdfFilePath = Path.ChangeExtension(docFilePath, ".pdf");
			string dotFilePath = Path.ChangeExtension(docFilePath, ".dot");
			string dotxFilePath = Path.ChangeExtension(docFilePath, ".dotx");

			SetIsUpToDate(sceneComponent, pdfFilePath);
			SetIsUpToDate(sceneComponent, dotFilePath);
			SetIsUpToDate(sceneComponent, dotxFilePath);
		}
	}
}
