/*
 * Holds the shared literals for Word merge-field handling: French and English keyword pairs,
 * marker strings, language codes, colour values, and regular-expression patterns for paragraph,
 * loop and table tags. Every member is a constant or a static field, so the class carries no
 * per-instance state and only supplies text and patterns to compare against document content.
 */
using System;
using System.Collections.Generic;

namespace ALVIMEX.Plugin.Word
{
    public class DocEngineConst
    {
        #region Merge fields
        /// <summary>
        /// These factors are below or above 1: multiplying by 0.8 gives 80% of a value, by 2
        /// doubles it and by 0.5 halves it.
        /// </summary>
        public const float BorderLineDarkerCoeff = 0.8f;
        public const float BorderLineThickerCoeff = 2;
        public const float BorderLineThinnerCoeff = 0.5f;

        public const string InsertImageImageKeyword = "InsertImage";

        //"#647 Mot clé en Francais est obligatoire dans les MF WORD"
        public const string ObjectKeyword_fra = "Objet";
        public const string ObjectKeyword_eng = "Object";

        public const string ViewKeyword_fra = "Vue";
        public const string ViewKeyword_eng = "View";
        public const string ViewsKeyword_fra = "Vues";
        public const string ViewsKeyword_eng = "Views";

        /// <summary>
        /// French forms keep their accents, so "Scene" without the grave accent equals only the
        /// English keyword.
        /// </summary>
        public const string SceneKeyword_fra = "Scène";
        public const string SceneKeyword_eng = "Scene";

        public const string LoopOnKeyword_fra = "BouclerSur";
        public const string LoopOnKeyword_eng = "LoopOn";

        public const string WallsKeyword_fra = "Murs";
        public const string WallsKeyword_eng = "Walls";

        public const string ObserversKeyword_fra = "Observateur";
        public const string ObserversKeyword_eng = "Observers";

        public const string WorktopKeyword_fra = "PT";
        public const string WorktopKeyword_eng = "Worktops";

        /// <summary>
        /// The leading dot is part of the value, so it fits after a name in dotted form such as
        /// "View.Export".
        /// </summary>
        public const string ExportKeyword = ".Export";

        public const string QuantityKeyword_fra = "Quantité";
        public const string QuantityKeyword_eng = "Quantity";

        public const string WordDicoKeyLangageCode = "Ident";
        #endregion

        #region Constants
        //Regex
        public static List<string> PriceToFind = new List<string>() { "TTC", "HT", "Pourcent", "Montant", "TVA" };
        public const string RemoveParagraphEx = "XXX Paragraph XXX";
        /// <summary>
        /// There are two spaces between "Line" and the last "XXX", unlike the paragraph marker, so
        /// text must reproduce them exactly to equal this value.
        /// </summary>
        public const string RemoveLineEx = "XXX Line  XXX";
        /// <summary>
        /// Thirty-three uppercase three-letter codes, kept in the listed order. The array is
        /// static, so a change to it is seen everywhere the class is used.
        /// </summary>
        public static string[] InSituLanguages = {"FRA", "ENG", "DEU", "NLD", "ITA", "ESP", "SVE", "NOR", "CZE", "POL", "DEN", "FIN", "POR", "USA", "GRE", "CHT", "TRK",
                                                        "LIT", "RUS", "HEB", "HUN", "CHS", "SKY", "ROM", "ESX", "ENA", "LVI", "SRL", "HRV", "ARA", "FAR", "JPN", "BGR"};
        /// <summary>
        /// Together with ColumnKey and ParagraphKey these form table tags. For example, "!TAB1"
        /// names a table root and "C1P2 -Object.Name" a cell keyword, as the table patterns below
        /// match them.
        /// </summary>
        public const string TabKey = "!TAB";
        public const string ColumnKey = "C";
        public const string ParagraphKey = "P";
        // ff0000ff is Blue color with alpha (ex: C00(OPR CAB DB U L_ (longueur).mm))
        public const string BlueColorHexa = "ff0000ff";
        // ff00ffff is Blue Cyan color with alpha (ex: C00(OPN(1TIER_1COTE_OPN_DPRG aff PDEROULV techno-marquant prixO>BO).mm))
        public const string BlueCyanColorHexa = "ff00ffff";

        #region [COST-33291]
        public const string ObjectNumberKeyword_fra = "Objet.Numéro";
        public const string ObjectNumberKeyword_eng = "Object.Number";

        public const string ObjectQuantityKeyword_fra = "Objet.Quantité";
        public const string ObjectQuantityKeyword_eng = "Object.Quantity";

        public const string ObjectExportImageKeyword_fra = "Objet.ExportImage";
        public const string ObjectExportImageKeyword_eng = "Object.ExportImage";

        public const string SceneExportViewKeyword_fra = "Scène.ExportVue";
        public const string SceneExportViewKeyword_eng = "Scene.ExportView";
        #endregion

        #region Regex
        /// <summary>
        /// Allows at most one whitespace character on each side of "=". "LoopOn = Walls" matches,
        /// but two spaces before "=" stop the match.
        /// </summary>
        public const string RegExEqual = @"(\s)?=(\s)?";
        public const string RegExWord = @"\w+";


        /// <summary>
        /// Unlike the English pattern, the French one is the bare word with no "=" and value, so
        /// "BouclerSur" on its own already matches.
        /// </summary>
        public const string RegExLoopOn_fra = @"BouclerSur";
        public const string RegExLoopOn_eng = @"LoopOn(\s)?=(\s)?\w+";

        public const string RegExLoopOnObservers_fra = @"BouclerSur(\s)?=(\s)?Observateur";
        public const string RegExLoopOnObservers_eng = @"LoopOn(\s)?=(\s)?Observers";

        public const string RegExLoopOnWalls_fra = @"BouclerSur(\s)?=(\s)?Murs";
        public const string RegExLoopOnWalls_eng = @"LoopOn(\s)?=(\s)?Walls";

        public const string SceneViewObserverNameKeyword_fra = @"@Scène.NomObservateur()";
        public const string SceneViewObserverNameKeyword_eng = @"@Scene.ObserverName()";

        public const string SceneViewScaleKeyword_fra = @"@Scène.Echelle()";
        public const string SceneViewScaleKeyword_eng = @"@Scene.ViewScale()";

        public const string TranslateKeyword_eng = @"Translate";
        public const string TranslateKeyword_fra = @"Traduire";

        public const string HeadingKeyword_fra = "@Rubrique";
        public const string HeadingKeyword_eng = "@Heading";

        /// <summary>
        /// Only this single form exists for the thumbnail keyword, with no language pair.
        /// </summary>
        public const string ThumbnailKeyword = "@Vignette";

        public const string CurrentDateKeyword_fra = "@Base.DateDuJour()";
        public const string CurrentDateKeyword_eng = "@Base.DateToday()";

        public const string CountermarkKeyword = "@Base.Countermark()";

        public const string Currency = "@Scene.DeviseSymbole()";

        // WARNING : Si je rajoute une Prop il faut maj la regex
        public const string RegExParagraph = @"@(InsertImage|Traduire|Translate|Appli|Client|Système|Fournisseur|Base|Scène|Rubrique|Objet|Interne|Customer|System|Supplier|Scene|Heading|Object|Internal)\.?(\w+)?(\(([^\)]+)?\)?)";



        /// <summary>
        /// "!" is escaped and \d takes one digit, so indexes run from 0 to 9. With no anchors,
        /// "!TAB12" still matches on its "!TAB1" prefix.
        /// </summary>
        public const string RegExTableRoot = @"\!TAB";
        public const string RegExTableRootWithIndex = @"\!TAB\d";
        /// <summary>
        /// Matches text such as "!TAB1 -Border...": one space, a hyphen and a word, then group 1
        /// captures the rest of the line.
        /// </summary>
        public const string RegExTableProperties = @"\!TAB\d \-\w+(.*)";

        /// <summary>
        /// "C1P2 -Object.Name" matches: a single-digit column and paragraph, one space, a hyphen,
        /// then word.word.
        /// </summary>
        public const string RegExTableKeyword = @"C\dP\d \-\w+\.\w+";
        /// <summary>
        /// The closing parenthesis is optional. "(Price)" captures "Price" in group 1, while "()"
        /// matches with group 1 left unset.
        /// </summary>
        public const string RegExTableKeywordParam = @"\(([^\)]+)?\)?";
        /// <summary>
        /// Each \D is one non-digit character. "(L,R)" gives "L" and "R" in groups 2 and 3, while
        /// "(1,2)" and "(LL,R)" do not match.
        /// </summary>
        public const string RegExTableHingeKeywordParam = @"(\((\D),(\D)\))";


        #endregion
        #endregion
    }

}
