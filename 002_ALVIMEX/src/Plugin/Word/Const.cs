using System;

namespace ALVIMEX.Plugin.Word
{
	/// <summary>
	/// Template keywords and patterns. Most come as French (_fra) and English (_eng) pairs, and
	/// both spellings must be handled wherever one is matched.
	/// </summary>
	public class Const
	{
		/// <summary>
		/// The border line darker coefficient.
		/// </summary>
		public const float BorderLineDarkerCoeff = 0.8f;

		/// <summary>
		/// The border line thicker coefficient.
		/// </summary>
		public const float BorderLineThickerCoeff = 2.0f;

		/// <summary>
		/// The border line thinner coefficient.
		/// </summary>
		public const float BorderLineThinnerCoeff = 0.5f;

		// Base
		/// <summary>
		/// The insert image image keyword.
		/// </summary>
		public const string InsertImageImageKeyword = "InsertImage";
		/// <summary>
		/// Object keyword
		/// </summary>
		public const string ObjectKeyword_fra = "Objet";
		/// <summary>
		/// Object keyword
		/// </summary>
		public const string ObjectKeyword_eng = "Object";
		/// <summary>
		/// View keyword
		/// </summary>
		public const string ViewKeyword_fra = "Vue";
		/// <summary>
		/// View keyword
		/// </summary>
		public const string ViewKeyword_eng = "View";
		/// <summary>
		/// Views keyword.
		/// </summary>
		public const string ViewsKeyword_fra = "Vues";
		/// <summary>
		/// Views keyword.
		/// </summary>
		public const string ViewsKeyword_eng = "Views";
		/// <summary>
		/// Scene keyword
		/// </summary>
		public const string SceneKeyword_fra = "Scène";
		/// <summary>
		/// Scene keyword
		/// </summary>
		public const string SceneKeyword_eng = "Scene";
		/// <summary>
		/// The loop on keyword.
		/// </summary>
		public const string LoopOnKeyword_fra = "BouclerSur";
		/// <summary>
		/// The loop on keyword.
		/// </summary>
		public const string LoopOnKeyword_eng = "LoopOn";
		/// <summary>
		/// The walls keyword.
		/// </summary>
		public const string WallsKeyword_fra = "Murs";
		/// <summary>
		/// The walls keyword.
		/// </summary>
		public const string WallsKeyword_eng = "Walls";
		/// <summary>
		/// The observers keyword.
		/// </summary>
		public const string ObserversKeyword_fra = "Observateur";
		/// <summary>
		/// The observers keyword.
		/// </summary>
		public const string ObserversKeyword_eng = "Observers";
		/// <summary>
		/// The worktop keyword.
		/// </summary>
		public const string WorktopKeyword_fra = "PT";
		/// <summary>
		/// The worktop keyword.
		/// </summary>
		public const string WorktopKeyword_eng = "Worktops";

		/// <summary>
		/// The export keyword.
		/// </summary>
		public const string ExportKeyword = ".Export";

		/// <summary>
		/// Quantity keyword
		/// </summary>
		public const string QuantityKeyword_fra = "Quantité";
		/// <summary>
		/// Quantity keyword
		/// </summary>
		public const string QuantityKeyword_eng = "Quantity";

		/// <summary>
		/// The language code.
		/// </summary>
		public const string WordDicoKeyLangageCode = "Ident";

		/// <summary>
		/// The remove paragraph EX.
		/// </summary>
		public const string RemoveParagraphEx = "XXX Paragraph XXX";
		/// <summary>
		/// The remove line EX.
		/// </summary>
		public const string RemoveLineEx = "XXX Line  XXX";

		// Complex
		/// <summary>
		/// The tab key.
		/// </summary>
		public const string TabKey = "!TAB";
		/// <summary>
		/// The column key.
		/// </summary>
		public const string ColumnKey = "C";
		/// <summary>
		/// The paragraph key.
		/// </summary>
		public const string ParagraphKey = "P";

		/// <summary>
		/// The blue color hexa.
		/// </summary>
		public const string BlueColorHexa = "ff0000ff";

		/// <summary>
		/// The blue cyan color hexa.
		/// </summary>
		public const string BlueCyanColorHexa = "ff00ffff";
		/// <summary>
		/// Number keyword. Example: <c>Object.Number</c>
		/// </summary>
		public const string ObjectNumberKeyword_fra = "Objet.Numéro";
		/// <summary>
		/// Number keyword. Example: <c>Object.Number</c>
		/// </summary>
		public const string ObjectNumberKeyword_eng = "Object.Number";
		/// <summary>
		/// Quantity keyword. Example: <c>Object.Quantity</c>
		/// </summary>
		public const string ObjectQuantityKeyword_fra = "Objet.Quantité";
		/// <summary>
		/// Quantity keyword. Example: <c>Object.Quantity</c>
		/// </summary>
		public const string ObjectQuantityKeyword_eng = "Object.Quantity";

		/// <summary>
		/// Export image keyword. Example: <c>Object.ExportImage()</c>
		/// </summary>
		public const string ObjectExportImageKeyword_fra = "Objet.ExportImage";
		/// <summary>
		/// Export image keyword. Example: <c>Object.ExportImage()</c>
		/// </summary>
		public const string ObjectExportImageKeyword_eng = "Object.ExportImage";

		/// <summary>
		/// Export view keyword. Example <c>Scene.ExportView()</c>
		/// </summary>
		public const string SceneExportViewKeyword_fra = "Scène.ExportVue";
		/// <summary>
		/// Export view keyword. Example <c>Scene.ExportView()</c>
		/// </summary>
		public const string SceneExportViewKeyword_eng = "Scene.ExportView";

		/// <summary>
		/// The reg ex equal.
		/// </summary>
		public const string RegExEqual = @"(\s)?=(\s)?";
		/// <summary>
		/// The reg ex word.
		/// </summary>
		public const string RegExWord = @"\w+";
		/// <summary>
		/// The reg ex loop on.
		/// </summary>
		public const string RegExLoopOn_fra = @"BouclerSur";
		/// <summary>
		/// The reg ex loop on.
		/// </summary>
		public const string RegExLoopOn_eng = @"LoopOn(\s)?=(\s)?\w+";
		/// <summary>
		/// The regex loop on observers.
		/// </summary>
		public const string RegExLoopOnObservers_fra = @"BouclerSur(\s)?=(\s)?Observateur";
		/// <summary>
		/// The regex loop on observers.
		/// </summary>
		public const string RegExLoopOnObservers_eng = @"LoopOn(\s)?=(\s)?Observers";
		/// <summary>
		/// The regex loop on walls.
		/// </summary>
		public const string RegExLoopOnWalls_fra = @"BouclerSur(\s)?=(\s)?Murs";
		/// <summary>
		/// The regex loop on walls.
		/// </summary>
		public const string RegExLoopOnWalls_eng = @"LoopOn(\s)?=(\s)?Walls";

		/// <summary>
		/// @Scene.ObserverName (). Unicode character : \u0028 \u0029. No regex usage.
		/// </summary>
		public const string SceneViewObserverNameKeyword_fra = @"@Scène.NomObservateur()";
		/// <summary>
		/// @Scene.ObserverName (). Unicode character : \u0028 \u0029. No regex usage.
		/// </summary>
		public const string SceneViewObserverNameKeyword_eng = @"@Scene.ObserverName()";

		/// <summary>
		/// @Scene.ViewScale (). Unicode character : \u0028 \u0029. No regex usage.
		/// </summary>
		public const string SceneViewScaleKeyword_fra = @"@Scène.Echelle()";
		/// <summary>
		/// @Scene.ViewScale (). Unicode character : \u0028 \u0029. No regex usage.
		/// </summary>
		public const string SceneViewScaleKeyword_eng = @"@Scene.ViewScale()";

		/// <summary>
		/// @Translate. 
		/// </summary>
		public const string TranslateKeyword_eng = "Translate";
		/// <summary>
		/// @Traduire. 
		/// </summary>
		public const string TranslateKeyword_fra = "Traduire";

		/// <summary>
		/// Heading keyword in French.
		/// </summary>
		public const string HeadingKeyword_fra = "@Rubrique";
		/// <summary>
		/// Heading keyword in English.
		/// </summary>
		public const string HeadingKeyword_eng = "@Heading";

		/// <summary>
		/// Thumbnail keyword
		/// </summary>
		public const string ThumbnailKeyword = "@Vignette";

		/// <summary>
		/// @Base.DateDuJour (). Unicode character : \u0028 \u0029. No regex usage.
		/// </summary>
		public const string CurrentDateKeyword_fra = @"@Base.DateDuJour()";
		/// <summary>
		/// @Base.DateToday (). Unicode character : \u0028 \u0029. No regex usage.
		/// </summary>
		public const string CurrentDateKeyword_eng = @"@Base.DateToday()";

		/// <summary>
		/// The countermark keyword.
		/// </summary>
		public const string CountermarkKeyword = @"@Base.Countermark()";

		/// <summary>
		/// The currency.
		/// </summary>
		public const string Currency = @"@Scene.DeviseSymbole()";

		/// <summary>
		/// The reg ex paragraph.
		/// </summary>
		public const string RegExParagraph = @"@(InsertImage|Traduire|Translate|Appli|Client|Système|Fournisseur|Base|Scène|Rubrique|Objet|Interne|Customer|System|Supplier|Scene|Heading|Object|Internal)\.?(\w+)?(\(([^\)]+)?\)?)";

		/// <summary>
		/// The reg ex table root.
		/// </summary>
		public const string RegExTableRoot = @"\!TAB";

		/// <summary>
		/// The reg ex table root with index.
		/// </summary>
		public const string RegExTableRootWithIndex = @"\!TAB\d";

		/// <summary>
		/// The reg ex table properties.
		/// </summary>
		public const string RegExTableProperties = @"\!TAB\d \-\w+(.*)";

		/// <summary>
		/// The reg ex table keyword.
		/// </summary>
		public const string RegExTableKeyword = @"C\dP\d \-\w+\.\w+";

		/// <summary>
		/// The reg ex table keyword parameter.
		/// </summary>
		public const string RegExTableKeywordParam = @"\(([^\)]+)?\)?";

		/// <summary>
		/// The reg ex table hinge keyword parameter.
		/// </summary>
		public const string RegExTableHingeKeywordParam = @"(\((\D),(\D)\))";

		/// <summary>
		/// The in situ languages.
		/// </summary>
		public static string[] InSituLanguages = { "FRA", "ENG", "DEU", "NLD", "ITA", "ESP", "SVE", "NOR", "CZE", "POL", "DEN", "FIN", "POR", "USA", "GRE", "CHT", "TRK", "LIT", "RUS", "HEB", "HUN", "CHS", "SKY", "ROM", "ESX", "ENA", "LVI", "SRL", "HRV", "ARA", "FAR", "JPN", "BGR" };
	}
}
