/*
 * Holds the configuration and list-view glue for a plugin that produces technical plan documents.
 * TechnicalPlan reads app settings from the assembly's .config file and resolves the $(DocDir) and
 * $(SceneDir) placeholders into static directory paths. Its constructor also fills the static
 * translation tables that the sub-item classes use to convert between scale, paper and orientation
 * values and their display strings. Main builds the dialog once, initializes the plugin, resolves
 * the per-scene directories and then shows the dialog modally. TechnicalFile moves generated .pdf
 * and .dot files into the transfer or preview directories, using the static paths that
 * InitConfigDirectories resolved.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Linq;
using System.Reflection;

using System.IO;
using System.Printing;
using System.Windows.Forms;
using KD.Config;
using ALVIMEX.Plugin.Word.Convertor;
using KD.SDK;
using KD.SDK.Menu;
using KD.SDK.Resource;
using KD.SDK.Scene;
using ALVIMEX.InSitu.Ini;
using KD.UI.Controls;

using KD.StringTools;

using KD.Command;

namespace ALVIMEX.Plugin.Word
{
    public class MyListView
    {
        public class Enum
        {
            /// <summary>
            /// Column positions of the view list; UnKnown (-1) is a marker that matches no column.
            /// </summary>
            public enum ColumnIndex : int
            {
                UnKnown = -1,
                Select = 0,
                View = 1,
                Scale = 2,
                Paper = 3,
                Orientation = 4,
                Overview = 5
            }
        }
    }
    /// <summary>
    /// A list sub-item that holds a scale either as a number or as its translated text. Each
    /// constructor sets only one of the two fields, so only the matching conversion gives a
    /// meaningful result.
    /// </summary>
    public class ScaleFactorSubItem : ListViewItem.ListViewSubItem
    {
        private double _scaleFactor;
        private string _scaleFactorString;
        public double ScaleFactor
        {
            set { _scaleFactor = value; }
            get { return _scaleFactor; }
        }
        public string ScaleFactorString
        {
            set { _scaleFactorString = value; }
            get { return _scaleFactorString; }
        }
        public static Dictionary<double, string> Dico = new Dictionary<double, string>();
        /// <summary>
        /// Only this constructor sets Text, using the translation chosen by ToString.
        /// </summary>
        public ScaleFactorSubItem(double scaleFactor)
        {
            _scaleFactor = scaleFactor;
            Text = ToString();
        }
        public ScaleFactorSubItem(string scaleFactorString)
        {
            _scaleFactorString = scaleFactorString;
        }
        /// <summary>
        /// Compares the number exactly against the known keys. Any other value, including -1 and
        /// values such as 0.03, falls through to the entry under key 0 (Auto_ID). For example, 0.04
        /// returns the 1_25_ID translation. Dico must already be filled, or the indexer throws
        /// KeyNotFoundException.
        /// </summary>
        public override string ToString()
        {
            if (_scaleFactor == 0.05D)
            {
                return Dico[0.05D];
            }
            else if (_scaleFactor == 0.04D)
            {
                return Dico[0.04D];
            }
            else if (_scaleFactor == 0.02D)
            {
                return Dico[0.02D];
            }
            return Dico[0D];
        }
        /// <summary>
        /// Reverse of ToString: matches the stored text against the translations. For example, the
        /// 1_50_ID text gives 0.02. Text that is unmatched or null gives 0, the Auto value.
        /// </summary>
        public double ToDouble()
        {
            if (_scaleFactorString == Dico[0.05D])
            {
                return 0.05D;
            }
            else if (_scaleFactorString == Dico[0.04D])
            {
                return 0.04D;
            }
            else if (_scaleFactorString == Dico[0.02D])
            {
                return 0.02D;
            }
            return 0D;
        }
    }
    /// <summary>
    /// A paper-size sub-item. The enum constructor and the string constructor each fill only their
    /// own field, and neither sets Text.
    /// </summary>
    public class PageMediaSizeNameSubItem : ListViewItem.ListViewSubItem
    {
        private string _pageMediaSizeNameString;
        private PageMediaSizeName _pageMediaSizeName;
        public PageMediaSizeName PageMediaSizeName
        {
            set { _pageMediaSizeName = value; }
            get { return _pageMediaSizeName; }
        }
        public string PageMediaSizeNameString
        {
            set { _pageMediaSizeNameString = value; }
            get { return _pageMediaSizeNameString; }
        }
        public static Dictionary<int, string> Dico = new Dictionary<int, string>();
        public PageMediaSizeNameSubItem(PageMediaSizeName pageMediaSizeName)
        {
            _pageMediaSizeName = pageMediaSizeName;
        }
        public PageMediaSizeNameSubItem(string pageMediaSizeNameString)
        {
            _pageMediaSizeNameString = pageMediaSizeNameString;
        }
        /// <summary>
        /// Looks up the enum's integer in Dico. That table holds only Unknown, ISOA3 and ISOA4, so
        /// any other size throws KeyNotFoundException.
        /// </summary>
        public override string ToString()
        {
            return Dico[(int)_pageMediaSizeName];
        }
        public int ToInt()
        {
            return (int)_pageMediaSizeName;
        }
        /// <summary>
        /// Only the A4 and A3 translations are recognised; any other string, including null, yields
        /// Unknown.
        /// </summary>
        public PageMediaSizeName ToPageMediaSizeName()
        {
            if (_pageMediaSizeNameString == Dico[(int)PageMediaSizeName.ISOA4]) { return PageMediaSizeName.ISOA4; }
            if (_pageMediaSizeNameString == Dico[(int)PageMediaSizeName.ISOA3]) { return PageMediaSizeName.ISOA3; }
            return PageMediaSizeName.Unknown;
        }
    }
    /// <summary>
    /// An orientation sub-item, built the same way as the paper-size one: one constructor per
    /// representation, and Text is not set.
    /// </summary>
    public class PageOrientationSubItem : ListViewItem.ListViewSubItem
    {
        private string _pageOrientationString;
        private PageOrientation _pageOrientation;
        public PageOrientation PageOrientation
        {
            set { _pageOrientation = value; }
            get { return _pageOrientation; }
        }
        public string PageOrientationString
        {
            set { _pageOrientationString = value; }
            get { return _pageOrientationString; }
        }
        public static Dictionary<int, string> Dico = new Dictionary<int, string>();
        public PageOrientationSubItem(PageOrientation pageOrientation)
        {
            _pageOrientation = pageOrientation;
        }
        public PageOrientationSubItem(string pageOrientationString)
        {
            _pageOrientationString = pageOrientationString;
        }
        /// <summary>
        /// Dico holds only Unknown, Landscape and Portrait, so any other orientation throws here.
        /// </summary>
        public override string ToString()
        {
            return Dico[(int)_pageOrientation];
        }
        public int ToInt()
        {
            return (int)_pageOrientation;
        }
        /// <summary>
        /// The string must equal a translation exactly; anything else maps to Unknown.
        /// </summary>
        public PageOrientation ToPageOrientation()
        {
            if (_pageOrientationString == Dico[(int)PageOrientation.Portrait]) { return PageOrientation.Portrait; }
            if (_pageOrientationString == Dico[(int)PageOrientation.Landscape]) { return PageOrientation.Landscape; }
            return PageOrientation.Unknown;
        }
    }
    /// <summary>
    /// File moves that rely on TechnicalPlan's static directory paths. InitConfigDirectories should
    /// run first so that $(SceneDir) has been replaced in them.
    /// </summary>
    public class TechnicalFile
    {
        public void CreateConfigDirectories()
        {
            CreateDirIfNotExist(TechnicalPlan.TechnicalPlanTransferDirectory);
            CreateDirIfNotExist(TechnicalPlan.TechnicalPlanPreviewDirectory);
        }
        /// <summary>
        /// Moves a generated pdf, and its .dot if present, into a subfolder of the pdf's own
        /// folder. The subfolder is named after the last segment of the transfer directory. For
        /// example, with transfer directory D:\Scenes\K1\TechnicalPlan and pdf C:\Out\v.pdf, the
        /// result is C:\Out\TechnicalPlan\&lt;pdfViewFileName&gt;. The method returns the new pdf
        /// path on success. It returns the original path when the pdf is missing, when the copy
        /// throws, or when the folder is already inside such a subfolder.
        /// </summary>
        public string MoveFileToDocPlanDir(string pdfViewFileName, string pdfFilePath, string dotFilePath)
        {
            string folder = Path.GetDirectoryName(pdfFilePath);
            string folderName = StringTools.Helper.SubStringAfterLast(TechnicalPlan.TechnicalPlanTransferDirectory, "\\", false);
            // This is a substring test on the whole folder path, so any folder whose path contains
            // the name anywhere counts as already moved.
            if (!folder.Contains(folderName))
            {
                string ADocPath = Path.Combine(folder, folderName);
                CreateDirIfNotExist(ADocPath);
                string pdfNewFilePath = Path.Combine(ADocPath, pdfViewFileName);
                // The .dot target name comes from pdfViewFileName, not from dotFilePath. Every
                // ".pdf" occurrence in the name is replaced.
                string dotNewFilePath = Path.Combine(ADocPath, pdfViewFileName.Replace(".pdf", ".dot"));
                try
                {
                    if (File.Exists(pdfFilePath))
                    {
                        // Copies with overwrite and then deletes, so an existing file of the same
                        // name in the target is replaced.
                        File.Copy(pdfFilePath, pdfNewFilePath, true);
                        DeleteFileIfExist(pdfFilePath);
                    }
                    else { return pdfFilePath; }

                    // The .dot file is optional; without it the pdf still counts as moved.
                    if (File.Exists(dotFilePath))
                    {
                        File.Copy(dotFilePath, dotNewFilePath, true);
                        DeleteFileIfExist(dotFilePath);
                    }
                    return pdfNewFilePath;
                }
                catch (Exception)
                {
                    return pdfFilePath;
                }
            }
            else
            {
                return pdfFilePath;
            }
        }
        /// <summary>
        /// Moves the pdf, and the .dot if present, into the preview directory, keeping their file
        /// names. While the pdf does not exist yet, the method waits and calls itself again with
        /// time incremented. It returns the new pdf path, or the original path when the retries run
        /// out or a copy throws.
        /// </summary>
        public string MoveFileToPreviewDir(string pdfFilePath, string dotFilePath, int time)
        {
            string folder = Path.GetDirectoryName(pdfFilePath);
            CreateDirIfNotExist(TechnicalPlan.TechnicalPlanPreviewDirectory);
            string ADocPath = TechnicalPlan.TechnicalPlanPreviewDirectory;
            string pdfNewFilePath = Path.Combine(ADocPath, Path.GetFileName(pdfFilePath));
            string dotNewFilePath = Path.Combine(ADocPath, Path.GetFileName(dotFilePath));
            try
            {
                if (File.Exists(pdfFilePath))
                {
                    File.Copy(pdfFilePath, pdfNewFilePath, true);
                    DeleteFileIfExist(pdfFilePath);
                }
                else
                {
                    // Callers normally start with time 0, which allows up to six recursive
                    // attempts, half a second apart.
                    if (time <= 5)
                    {
                        time = time + 1;
                        // Blocks the calling thread for each wait.
                        System.Threading.Thread.Sleep(500);
                        return MoveFileToPreviewDir(pdfFilePath, dotFilePath, time);
                    }
                    else
                    {
                        time = 0;
                        return pdfFilePath;
                    }
                }

                // The .dot file is only checked once, after the pdf has been found; it is not
                // retried.
                if (File.Exists(dotFilePath))
                {
                    File.Copy(dotFilePath, dotNewFilePath, true);
                    DeleteFileIfExist(dotFilePath);
                }
                return pdfNewFilePath;
            }
            catch (Exception)
            {
                return pdfFilePath;
            }
        }
        /// <summary>
        /// Every exception from the delete is caught and shown in a message box rather than thrown.
        /// After a failed delete, the callers above still return the new path, and the file then
        /// exists in both places.
        /// </summary>
        public void DeleteFileIfExist(string path)
        {
            if (File.Exists(path))
            {
                try
                {
                    File.Delete(path);
                }
                catch (IOException ex)
                {
                    MessageBox.Show(ex.Message);
                }
                catch (AccessViolationException av)
                {
                    MessageBox.Show(av.Message);
                }
                catch (TypeAccessException ta)
                {
                    MessageBox.Show(ta.Message);
                }
                catch (Exception e)
                {
                    MessageBox.Show(e.Message);
                }
            }
        }
        private void CreateDirIfNotExist(string path)
        {
            if (!Directory.Exists(path))
            {
                Directory.CreateDirectory(path);
            }
        }
    }
    /// <summary>
    /// Fixed names shared across the plugin: resource file names, layer file names, and keys for
    /// custom info.
    /// </summary>
    public class ConstRessourceNames
    {
        #region FIELD
        public const string IconeFileName = "technicalPlan.png";
        public const string TwinFileName = "twin.png";
        /// <summary>
        /// Subfolder next to the plugin assembly where PluginLoad looks for the menu icon.
        /// </summary>
        public const string ResourceDir = "Resources";
        public const string TopViewFileNameHeader = "TOP";
        public const string ElevationViewFileNameHeader = "ELEV";
        public const string StandardLayers = "std.lay";
        public const string UserLayers = "insitu.lay";
        public const string NormalLayer = "Normal";
        public const string ScaleFactorAsStringCustomInfo = "ScaleFactorAsStringCustomInfo";
        public const string PageMediaSizeNameCustomInfo = "PageMediaSizeNameCustomInfo";
        public const string PageOrientationCustomInfo = "PageOrientationCustomInfo";
        #endregion
    }
    /// <summary>
    /// Static configuration for the plugin, shared by every instance: directories, layer names,
    /// button visibility, the translation dictionary and the modified-scene flag. Instance state
    /// covers the config file, the document and the dialog.
    /// </summary>
    public class TechnicalPlan
    {
        #region FIELD
        public static Dico _dico = null;
        public static Plugin _pluginWord = null;
        private Configuration _configurationFile;
        public static KeyValueConfigurationCollection keyValueConfigurationCollection;
        public static bool TechnicalPlanIsPrintButtonVisible = true;
        public static bool TechnicalPlanIsOpenFolderButtonVisible = true;
        /// <summary>
        /// Defaults containing $(SceneDir). InitConfigDirectories restores and resolves them for
        /// each scene.
        /// </summary>
        private const string DefaultPreviewDirectory = "$(SceneDir)\\Preview";
        private const string DefaultTransferDirectory = "$(SceneDir)\\TechnicalPlan";
        public static string TechnicalPlanPreviewDirectory = DefaultPreviewDirectory;
        public static string TechnicalPlanTransferDirectory = DefaultTransferDirectory;
        /// <summary>
        /// Its $(DocDir) placeholder is replaced in the constructor with the DocDir value from the
        /// space ini file.
        /// </summary>
        public static string TechnicalPlanTemplateDocumentDirectory = "$(DocDir)\\DocTechnicalPlan";
        public static string TechnicalTopLayer = "Plan technique";
        public static string TechnicalElevationLayer = "Elévation technique";
        /// <summary>
        /// Kept as text, "0" or otherwise; ManageStateOfModifiedScene compares it with "0".
        /// </summary>
        public static string SceneModified = "0";
        public static bool IsTechnicalPlanFormLoaded = false;
        private TechnicalDocument _technicalDocument;
        private GenerateViewDialogForm _viewDialogForm;
        #endregion

        #region PROPERTY
        public Configuration ConfigurationFile
        {
            get { return _configurationFile; }
            set { _configurationFile = value; }
        }
        public GenerateViewDialogForm ViewDialogForm
        {
            set { _viewDialogForm = value; }
            get { return _viewDialogForm; }
        }
        #endregion
        #region METHOD
        /// <summary>
        /// The order matters here. InitConfig must load the settings before they are read. The
        /// template directory must be resolved before InitializeDico, which passes it to the Dico
        /// constructor. The static tables must be filled before any sub-item converts a value.
        /// </summary>
        public TechnicalPlan(Plugin pluginWord)
        {
            #region configuration

            _pluginWord = pluginWord;
            InitConfig();
            // A configured value may itself contain $(DocDir), so both branches apply the same
            // replacement.
            if (keyValueConfigurationCollection.AllKeys.Contains("TechnicalPlanTemplateDocumentDirectory"))
            {
                TechnicalPlanTemplateDocumentDirectory = keyValueConfigurationCollection["TechnicalPlanTemplateDocumentDirectory"].Value;
                TechnicalPlanTemplateDocumentDirectory = TechnicalPlanTemplateDocumentDirectory.Replace("$(DocDir)", GetDocDirDirectory());
            }
            else
            {
                TechnicalPlanTemplateDocumentDirectory = TechnicalPlanTemplateDocumentDirectory.Replace("$(DocDir)", GetDocDirDirectory());
            }
            if (keyValueConfigurationCollection.AllKeys.Contains("TechnicalPlanTopLayer"))
            {
                TechnicalTopLayer = keyValueConfigurationCollection["TechnicalPlanTopLayer"].Value;
            }
            if (keyValueConfigurationCollection.AllKeys.Contains("TechnicalPlanElevationLayer"))
            {
                TechnicalElevationLayer = keyValueConfigurationCollection["TechnicalPlanElevationLayer"].Value;
            }
            InitializeDico();
            // Dictionary.Add throws on a duplicate key. These static tables survive between
            // instances, so a second construction in the same process throws here.
            TechnicalDocument.Dico.Add(-1, _dico.GetTranslate("Unknown_ID"));
            TechnicalDocument.Dico.Add(1, _dico.GetTranslate("Elevation_ID"));
            TechnicalDocument.Dico.Add(0, _dico.GetTranslate("Top_ID"));
            TechnicalDocument.Dico.Add(101, _dico.GetTranslate("WallElevation_ID"));
            TechnicalDocument.Dico.Add(100, _dico.GetTranslate("TopView_ID"));
            TechnicalDocument.Dico.Add(201, _dico.GetTranslate("SymbolElevation_ID"));

            PageOrientationSubItem.Dico.Add((int)PageOrientation.Unknown, _dico.GetTranslate("Unknown_ID"));
            PageOrientationSubItem.Dico.Add((int)PageOrientation.Landscape, _dico.GetTranslate("Landscape_ID"));
            PageOrientationSubItem.Dico.Add((int)PageOrientation.Portrait, _dico.GetTranslate("Portrait_ID"));

            PageMediaSizeNameSubItem.Dico.Add((int)PageMediaSizeName.Unknown, _dico.GetTranslate("Unknown_ID"));
            PageMediaSizeNameSubItem.Dico.Add((int)PageMediaSizeName.ISOA3, _dico.GetTranslate("ISOA3_ID"));
            PageMediaSizeNameSubItem.Dico.Add((int)PageMediaSizeName.ISOA4, _dico.GetTranslate("ISOA4_ID"));

            // Scale keys: -1 is Unknown and 0 is Auto; the other keys are the scale ratios, such
            // as 1/20 = 0.05.
            ScaleFactorSubItem.Dico.Add(-1D, _dico.GetTranslate("Unknown_ID"));
            ScaleFactorSubItem.Dico.Add(0.05D, _dico.GetTranslate("1_20_ID"));
            ScaleFactorSubItem.Dico.Add(0.04D, _dico.GetTranslate("1_25_ID"));
            ScaleFactorSubItem.Dico.Add(0.02D, _dico.GetTranslate("1_50_ID"));
            ScaleFactorSubItem.Dico.Add(0, _dico.GetTranslate("Auto_ID"));

            _technicalDocument = new TechnicalDocument();
            #endregion
        }
        /// <summary>
        /// Builds the icon path as the assembly folder plus Resources plus the given file name. It
        /// then inserts the menu and leaves it disabled until ActiveMenu enables it.
        /// </summary>
        public bool PluginLoad(MainAppMenuItem menu, string iconeFileName)
        {
            menu.IconFileName = Path.Combine(Path.GetDirectoryName(_pluginWord.AssemblyFilePath), ConstRessourceNames.ResourceDir, iconeFileName);
            menu.Insert(_pluginWord.CurrentAppli);
            ActiveMenu(menu, false);
            return true;
        }
        public bool PluginUnload(MainAppMenuItem menu)
        {
            // Removes the menu only if IsValid reports it as valid; the method reports success
            // either way.
            if (menu.IsValid())
            {
                menu.Remove(_pluginWord.CurrentAppli);
            }
            return true;
        }
        public void ActiveMenu(MainAppMenuItem menu, bool activate)
        {
            // A null menu is silently ignored.
            if (menu != null) menu.Enable(_pluginWord.CurrentAppli, activate);
        }
        /// <summary>
        /// Creates the shared dictionary only once. Later instances reuse it with the language and
        /// directory in force at its creation.
        /// </summary>
        public void InitializeDico()
        {
            if (_dico == null)
            {
                _dico = new Dico(_pluginWord.CurrentAppli, _pluginWord.CurrentAppli.GetLanguage(), TechnicalPlanTemplateDocumentDirectory);
            }
        }
        /// <summary>
        /// The dialog is created only once and then reused on every call to Main.
        /// </summary>
        public void InitializeViewDialogForm()
        {
            if (_viewDialogForm == null)
            {
                _viewDialogForm = new GenerateViewDialogForm(this, _dico, _technicalDocument);
            }
        }

        /// <summary>
        /// Expects "&lt;assembly&gt;.dll.config" next to the plugin. For example, Plugin.dll gives
        /// Plugin.dll.config. If that file is missing, a copy from the Config subfolder is placed
        /// there; if both are missing, the method throws. OpenExeConfiguration(assemblyLocation)
        /// opens assemblyLocation plus ".config", which is the same file.
        /// </summary>
        public void InitConfig()
        {
            string assemblyLocation = Assembly.GetExecutingAssembly().Location;
            string configFileInAssemblyFolder = Path.ChangeExtension(Path.GetFileName(assemblyLocation), ".dll.config");
            string assemblyFolder = Path.GetDirectoryName(assemblyLocation);

            string configFilePathInAssemblyFolder = Path.Combine(assemblyFolder, configFileInAssemblyFolder);
            string configFilePathInPluginConfigFolder = Path.Combine(assemblyFolder, @"Config\" + configFileInAssemblyFolder);

            if (!File.Exists(configFilePathInAssemblyFolder))
            {
                if (!File.Exists(configFilePathInPluginConfigFolder))
                {
                    throw new Exception(configFilePathInPluginConfigFolder + ". Config file does not exists. " + "Plugin can't work without its config file");
                }
                File.Copy(configFilePathInPluginConfigFolder, configFilePathInAssemblyFolder);
            }
            ConfigurationFile = ConfigurationManager.OpenExeConfiguration(assemblyLocation);
            keyValueConfigurationCollection = ConfigurationFile.AppSettings.Settings;
        }
        public void InitConfigDirectories()
        {
            // The scene's document folder is ScenesDir plus the scene file name without extension.
            // The scene name is used instead when that file name is empty or "ADMIN".
            string sceneFileName = Path.GetFileNameWithoutExtension(_pluginWord.CurrentAppli.SceneFilePath);
            if (String.IsNullOrEmpty(sceneFileName) || sceneFileName.Equals("ADMIN"))
            {
                sceneFileName = Path.GetFileNameWithoutExtension(_pluginWord.CurrentAppli.SceneName);
            }

            _pluginWord.Config.SceneDocDir = Path.Combine(_pluginWord.CurrentAppli.ScenesDir, sceneFileName);
            _pluginWord.Config.BuiltDocDirPath = TechnicalPlanTemplateDocumentDirectory;

            // The directories are static, so they go back to their placeholders before each scene
            // is resolved.
            TechnicalPlanPreviewDirectory = DefaultPreviewDirectory;
            TechnicalPlanTransferDirectory = DefaultTransferDirectory;

            // Key names are matched with Contains, so any key that includes one of these names
            // triggers the branch. The values are always read by the exact name. For example, a
            // setting of $(SceneDir)\Prev with SceneDocDir D:\Scenes\K1 gives D:\Scenes\K1\Prev.
            // With an empty settings collection this loop never runs, and both paths keep their
            // placeholder.
            foreach (string key in keyValueConfigurationCollection.AllKeys)
            {
                if (key.Contains("TechnicalPlanIsPrintButtonVisible"))
                {

                    // Convert.ToBoolean accepts "True" or "False" in any case and throws
                    // FormatException on other text.
                    TechnicalPlanIsPrintButtonVisible = Convert.ToBoolean(keyValueConfigurationCollection["TechnicalPlanIsPrintButtonVisible"].Value);
                }
                if (key.Contains("TechnicalPlanIsOpenFolderButtonVisible"))
                {
                    TechnicalPlanIsOpenFolderButtonVisible = Convert.ToBoolean(keyValueConfigurationCollection["TechnicalPlanIsOpenFolderButtonVisible"].Value);
                }

                if (key.Contains("TechnicalPlanPreviewDirectory"))
                {
                    TechnicalPlanPreviewDirectory = keyValueConfigurationCollection["TechnicalPlanPreviewDirectory"].Value;
                    TechnicalPlanPreviewDirectory = TechnicalPlanPreviewDirectory.Replace("$(SceneDir)", _pluginWord.Config.SceneDocDir);
                }
                else
                {
                    // Keys that do not name the preview directory resolve the default instead.
                    // Once it has been resolved, the Contains test makes later passes leave it
                    // unchanged.
                    if (TechnicalPlanPreviewDirectory.Contains("$(SceneDir)"))
                    {
                        TechnicalPlanPreviewDirectory = TechnicalPlanPreviewDirectory.Replace("$(SceneDir)", _pluginWord.Config.SceneDocDir);
                    }
                }
                if (key.Contains("TechnicalPlanTransferDirectory"))
                {
                    TechnicalPlanTransferDirectory = keyValueConfigurationCollection["TechnicalPlanTransferDirectory"].Value;
                    TechnicalPlanTransferDirectory = TechnicalPlanTransferDirectory.Replace("$(SceneDir)", _pluginWord.Config.SceneDocDir);
                }
                else
                {
                    // Once the placeholder has been replaced, the stored path no longer contains
                    // it. On later keys of this loop this branch then leaves the path unchanged.
                    if (TechnicalPlanTransferDirectory.Contains("$(SceneDir)"))
                    {
                        TechnicalPlanTransferDirectory = TechnicalPlanTransferDirectory.Replace("$(SceneDir)", _pluginWord.Config.SceneDocDir);
                    }
                }
            }
        }
        /// <summary>
        /// Reads DocDir from the InSitu section of the application's space ini file.
        /// </summary>
        public string GetDocDirDirectory()
        {
            IniFile iniSpace = new IniFile(Path.Combine(_pluginWord.CurrentAppli.SpaceIniFilePath));
            return iniSpace.GetStringValue(ALVIMEX.InSitu.Ini.Const.SectionInSitu, ALVIMEX.InSitu.Ini.Const.KeyDocDir);
        }
        /// <summary>
        /// Resolves the directories just before showing the dialog, so the dialog and TechnicalFile
        /// use the paths of the current scene. Returns true in every case that does not throw.
        /// </summary>
        public bool Main(int lCallParamsBlock)
        {
            InitializeViewDialogForm();
            _pluginWord.InitializeAll(lCallParamsBlock);
            InitConfigDirectories();
            ShowGenerateViewDialogForm();
            return true;
        }
        /// <summary>
        /// Shows the dialog modally and blocks until it closes. It needs _viewDialogForm, so call
        /// it through Main or after InitializeViewDialogForm.
        /// </summary>
        public void ShowGenerateViewDialogForm()
        {
            _viewDialogForm.ShowDialog(_pluginWord.CurrentAppli.GetNativeIWin32Window());
        }
        /// <summary>
        /// Marks the article with the given object ID as both active and selected in the scene.
        /// </summary>
        public void ForcedArticleSelection(int objectID)
        {
            ALVIMEX.Model.Article article = new ALVIMEX.Model.Article(_pluginWord.CurrentAppli, objectID);
            article.IsActive = true;
            article.IsSelected = true;
        }
        /// <summary>
        /// Only for command ids 2603 and 2604, this stores the scene's active object in the
        /// dialog's static field. When there is no active object (-1), the previous value is kept.
        /// Convert.ToInt32 throws on non-numeric text.
        /// </summary>
        public void GetCurrentObjectIDForViewElevation(string menuCommandIdAsString)
        {
            int menuCommandId = Convert.ToInt32(menuCommandIdAsString);
            if (menuCommandId == 2603 || menuCommandId == 2604)
            {
                int currentObjectIDForViewElevation = _pluginWord.CurrentAppli.SceneComponent.GetActiveObject();// Get article
                if (currentObjectIDForViewElevation != -1)
                {
                    GenerateViewDialogForm._currentObjectIDForViewElevation = currentObjectIDForViewElevation;
                }
            }
        }
        public void InitializeCurrentObjectIDForViewElevation(string menuCommandIdAsString)
        {
            int menuCommandId = Convert.ToInt32(menuCommandIdAsString);
            // For any other command, the stored object is cleared to -1, except when the view is
            // 3D, tunnel or TYPEVUE. In those views a previously stored object survives.
            if (menuCommandId != 2603 && menuCommandId != 2604)
            {
                SceneEnum.ViewMode currentViewMode = _pluginWord.CurrentAppli.Scene.ViewGetMode();
                if(currentViewMode != SceneEnum.ViewMode.VIEW3D && currentViewMode != SceneEnum.ViewMode.VIEWTUNNEL && currentViewMode != SceneEnum.ViewMode.TYPEVUE)
                {
                    GenerateViewDialogForm._currentObjectIDForViewElevation = -1;
                }
            }
        }
        /// <summary>
        /// Acts once after the form has loaded and clears the flag first. While SceneModified is
        /// still "0", it writes "0" back to the scene's MODIFIED info.
        /// </summary>
        public void ManageStateOfModifiedScene()
        {
            if (IsTechnicalPlanFormLoaded)
            {
                IsTechnicalPlanFormLoaded = false;
                if (TechnicalPlan.SceneModified == "0")
                {
                    _pluginWord.CurrentAppli.Scene.SceneSetInfo("0", SceneEnum.SceneInfo.MODIFIED);
                    TechnicalPlan.SceneModified = "0";
                }
            }
        }
        #endregion
    }
    /// <summary>
    /// View kinds numbered 0 to 2.
    /// </summary>
    public class TechnicalDocumentEnum
    {
        public enum viewTypeId : int
        {
            Top = 0,
            WallElevation = 1,
            SymbolElevation = 2
        }
    }
}
