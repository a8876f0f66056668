/*
 * Fills Word templates with scene data using Syncfusion DocIO and appends the results to one root
 * document. Each template is opened read-only, and its @-keywords and !TAB table markers are
 * collected into a keyword-to-value dictionary from the application's scene. The text is then
 * replaced, exported or cached pictures are inserted, and one table row is cloned for each heading
 * object. Marker text is then used to delete paragraphs and rows, and the sections are cloned into
 * the root. Call the constructor, then InitMembers, then InitCallParamData, and optionally
 * BuildCache, before MultipleMergeAndAppendSubDoc runs for each template. Finish with CleanUp(),
 * which deletes the temporary images the merges exported.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using ALVIMEX.Factography;
using ALVIMEX.FilterBuilder;
using ALVIMEX.InSitu;
using ALVIMEX.IO;
using ALVIMEX.Maths;
using ALVIMEX.Model;
using ALVIMEX.Plugin.Word.SupplierOrder;
using ALVIMEX.Plugin.Word.TableMerge;
using ALVIMEX.Resources;
using ALVIMEX.SDK.SceneEnum;
using ALVIMEX.SDKComponent;
using ALVIMEX.StringTools;
using Syncfusion.DocIO;
using Syncfusion.DocIO.DLS;
using ViewMode = ALVIMEX.SDK.SceneEnum.ViewMode;
using ALVIMEX.SDK.AppliEnum;

namespace ALVIMEX.Plugin.Word
{
    /// <summary>
    /// Holds the state shared by one document build: the keyword dictionary is rebuilt for each
    /// sub-document, while the picture cache, the list of linked articles and the temporary file
    /// list last across all merges of the engine.
    /// </summary>
    public class DocEngine
    {
        #region Members
        private string                                     _configDocDirPath         = string.Empty;
        /// <summary>
        /// Folder that exported images are written to, both for object exports and for the image
        /// generator's views.
        /// </summary>
        private string                                     _sceneDocDir              = string.Empty;
        /// <summary>
        /// Application component behind every scene query, export and document-tree lookup in this
        /// class.
        /// </summary>
        private AppliComponent                             _inSituAppli;
        /// <summary>
        /// Call parameters read by the supplier-order checks; null until InitCallParamData runs.
        /// </summary>
        private CallParamData                              _callParamData;
        /// <summary>
        /// Image generator for wall and worktop views; null until InitMembers, and while it is null
        /// the wall loop in MultipleMergeAndAppendSubDoc appends nothing.
        /// </summary>
        private SupplierOrder.ImageGenerator               _supplierOrderImages;
        /// <summary>
        /// Maps keyword text exactly as it appears in the template to its replacement.
        /// BuildKeywordsDictionnary, the private AppendPicture and TableFindKeywords fill it,
        /// ReplaceKeywords consumes it, and ClearDictionnary resets it.
        /// </summary>
        private Dictionary<string, string>                 _keyword2InfoDictionnary;
        /// <summary>
        /// Maps an article to the path of its cached catalog resource image; BuildCache fills it
        /// and the private AppendPicture uses it instead of exporting a new picture.
        /// </summary>
        private Dictionary<Article, string>                _article2RessourceDictionnary;
        /// <summary>
        /// Articles already written as indirect links under a parent. It is created once in the
        /// constructor and is only added to, so such an article is skipped as a parent in every
        /// later table built by this engine.
        /// </summary>
        private Articles                                   _linkedArticlesToAvoid;
        public DocEngineDico                               _docEngineDico;
        /// <summary>
        /// Number format of the culture current at construction, used to format price values with
        /// the "N" pattern.
        /// </summary>
        public NumberFormatInfo                            _nfi;
        /// <summary>
        /// Paths of exported images to delete in CleanUp(); it is null until InitMembers.
        /// </summary>
        private List<string>                               _temporaryImageFileListToDelete;
        /// <summary>
        /// Passed to every Debug.Console call to switch trace output on or off.
        /// </summary>
        private bool                                       _verbose = true;
        #endregion

        #region Builders
        /// <summary>
        /// The resource cache, the temporary file list and the image generator stay null here, so
        /// InitMembers must run before any merge or BuildCache.
        /// </summary>
        public DocEngine(AppliComponent appli)
        {
            _inSituAppli                    = appli;
            _keyword2InfoDictionnary        = new Dictionary<string, string>();
            _docEngineDico                  = new DocEngineDico();
            _linkedArticlesToAvoid          = new Articles();
            _nfi                            = CultureInfo.CurrentCulture.NumberFormat;
        }
        #endregion

        #region Methods
        /// <summary>
        /// Reads the folders from the plugin configuration and creates the image generator. It
        /// replaces the keyword dictionary, the resource cache and the temporary file list, so a
        /// cache filled by BuildCache before this call is lost. It returns true in every case.
        /// </summary>
        public bool InitMembers(Plugin plugin)
        {
            _docEngineDico.InitMembers( plugin.CurrentAppli );
            _sceneDocDir             = plugin.Config.SceneDocDir;
            _configDocDirPath        = plugin.Config.BuiltDocDirPath;
            _supplierOrderImages     = new SupplierOrder.ImageGenerator( plugin );
            _keyword2InfoDictionnary = new Dictionary<string, string>();
            _article2RessourceDictionnary = new Dictionary<Article, string>();
            _temporaryImageFileListToDelete = new List<string>();
      
            return true;
        }

        /// <summary>
        /// Guards the calls that need the generator created in InitMembers.
        /// </summary>
        private bool HasSupplierOrderImageGenerator()
        {
            return SupplierOrderImages != null;
        }

        /// <summary>
        /// Both the engine and its dictionary object take the same call parameter block, so they
        /// stay in step; this must run before the supplier-order methods and TableFillFromKeywords,
        /// which read CallParamData.
        /// </summary>
        public void InitCallParamData( int lCallParamBlock )
        {
            CallParamData = new CallParamData( InSituAppli, lCallParamBlock );
            DocEngineDico.InitCallParamData( lCallParamBlock );
        }

        /// <summary>
        /// This and the next three methods only pass through to CallParamData and throw if
        /// InitCallParamData has not run.
        /// </summary>
        public bool IsSupplierOrder()
        {
            return CallParamData.IsSupplierOrder();
        }

        public string SupplierId()
        {
            return CallParamData.SupplierId;
        }

        public bool IsFirstSupplierOrder()
        {
            return CallParamData.IsFirstSupplierOrder();
        }

        public bool IsLastSupplierOrder()
        {
            return CallParamData.IsLastSupplierOrder();
        }

        public DocEngineDico DocEngineDico
        {
            get { return _docEngineDico; }
        }

        public string ConfigDocDirPath
        {
            get { return _configDocDirPath; }
        }

        public string SceneDocDir
        {
            get { return _sceneDocDir; }
        }

        /// <summary>
        /// Settable from outside; setting it to null disables the wall loop and the wall and
        /// worktop exports.
        /// </summary>
        public SupplierOrder.ImageGenerator SupplierOrderImages
        {
            get { return _supplierOrderImages; }
            set { _supplierOrderImages = value; }
        }

        public AppliComponent InSituAppli
        {
            get { return _inSituAppli;  }
            set { _inSituAppli = value; }
        }

        public CallParamData CallParamData
        {
            get { return _callParamData; }
            set { _callParamData = value; }
        }

        /// <summary>
        /// Private access to the shared keyword dictionary; every reader and writer in this class
        /// goes through this property.
        /// </summary>
        private Dictionary<string, string> Keyword2InfoDictionnary
        {
            get { return _keyword2InfoDictionnary; }
        }

        private Dictionary<Article, string> Article2RessourceDictionnary
        {
            get { return _article2RessourceDictionnary; }
        }
#endregion

        #region Cache related methods
        public void BuildCache(AppliComponent baseCurrentAppli)
        {
            // Only objects whose OiSceneVisible info equals 1 are taken.
            var filterClauseDict = new FilterClauseDict();
            filterClauseDict.Add( ObjectInfo.OiSceneVisible, 1 );

            string filteredObjectIdList = InSituAppli.Scene.SceneGetObjectIdList(   null,
                                                                                    filterClauseDict.ToFilterClause() );

            var orderByClauseDict           = new FilterClauseDict();
            orderByClauseDict.Add(          ObjectInfo.OiVpuId, "ASC" );

            string          wallOrderByClause         = orderByClauseDict.ToOrderByClause();
            string          sortedObjectsIdList       = InSituAppli.Scene.SceneSortObjectIdList( filteredObjectIdList, wallOrderByClause );
            // Despite its name this holds resource file paths already exported in this pass, so an
            // export is not repeated for a second article that maps to the same path.
            var             visitedCatalogs           = new List<string>();

            foreach( Article  lArticle in new Articles( InSituAppli, sortedObjectsIdList ) )
            {
                // Both sides are upper-cased, so the directive is found in any letter case.
                if (!lArticle.Script.ToUpper().Contains("@Vignette".ToUpper()))
                    continue;

                string imageFileName;
                // The argument after @Vignette, with its double quotes removed, goes to
                // Article.FormatName, which gives the cached file name.
                string resFilter = Helper.Extract(lArticle.Script, "@Vignette", "(", ")");
                resFilter = Format.RemoveDoubleQuote(resFilter);
                imageFileName = Article.FormatName(lArticle, resFilter);
                string destinationDir   = baseCurrentAppli.GetResourceCacheDir( lArticle.CatalogFileName );
                string resourceFilePath = System.IO.Path.Combine( destinationDir, imageFileName );

                // CreateDirectory does nothing when the folder already exists, so it is safe to
                // call for each article.
                System.IO.Directory.CreateDirectory(destinationDir);

                // The first path recorded for an article is kept; a later visit to an equal
                // article does not overwrite it.
                if (!Article2RessourceDictionnary.ContainsKey(lArticle))
                    Article2RessourceDictionnary.Add(lArticle, resourceFilePath);

                // Exports only when the file is not on disk yet; the path is marked as visited
                // only when the export call reports success, so a failed export is tried again for
                // the next article with the same path.
                if (!visitedCatalogs.Contains(resourceFilePath) && !System.IO.File.Exists(resourceFilePath))
                    if(InSituAppli.CatalogExportResourceFromName(lArticle.CatalogFileName, resourceFilePath, true))
                         visitedCatalogs.Add(resourceFilePath);
            }
        }
        #endregion

        #region Table related methods
        /// <summary>
        /// Nettoie le dictionnaire des mots cles des proprietes document
        /// </summary>
        public void ClearDictionnary()
        {
            // After clearing, the two date keywords are put back, so every sub-document can use
            // them. "D" is the long date pattern of the current culture.
            if (Keyword2InfoDictionnary != null)
            {
                Keyword2InfoDictionnary.Clear();
                Keyword2InfoDictionnary.Add("@Base.DateDuJour()", 
                    GetCurrentDate("D"));
                Keyword2InfoDictionnary.Add("@Base.DateToday()",
                    GetCurrentDate("D"));
            }
        }

        /// <summary>
        /// Returns the date.
        /// </summary>
        /// <param name="format">Renvoi la date d ujou au format demande</param>
        /// <returns></returns>
        private string GetCurrentDate(String format)
        {
            // DateTime.Today has no time part, so both date keywords give the same text for the
            // whole day.
            var todayDate   = DateTime.Today;
            var cultureInfo = CultureInfo.CurrentCulture;

            return todayDate.ToString(format, cultureInfo);
        }

        /// <summary>
        /// Returns a document from the input element.
        /// </summary>
        /// <param name="rootPath">Répertoire racine</param>
        /// <param name="nDoc">Document courant</param>
        /// <param name="iSubDoc">Sous-Document courant</param>
        /// <returns>Document correspondant avec chemin complet</returns>
        public string GetFilePathFromTreeIndex(string rootPath, int nDoc, int iSubDoc)
        {
            // Tries the ".doc" file first and then the same name with ".docx"; when neither exists
            // the result is an empty string. Example: sub-document path "Intro" under rootPath
            // gives rootPath\Intro.doc, and then rootPath\Intro.docx if the first file is missing.
            string templateFilename = System.IO.Path.Combine( rootPath, InSituAppli.DocItemGetInfo(nDoc, iSubDoc, DocItemInfo.DiSubDocPath) + ".doc" );

            if (!System.IO.File.Exists(templateFilename))
            {
                templateFilename = System.IO.Path.ChangeExtension(templateFilename, ".docx");
            }
            
            if (!System.IO.File.Exists(templateFilename))
            {
                templateFilename = string.Empty;
            }

            return templateFilename;
        }

        /// <summary>
        /// Opens the template once only to find a loop directive, then merges it once for each wall
        /// id, once for each observer index, or once with -1 when there is no directive. Every pass
        /// appends a full copy of the template to rootDoc.
        /// </summary>
        public void MultipleMergeAndAppendSubDoc(string templateFilename, int iSubDoc, int nHeading, ref WordDocument rootDoc)
        {
            // Clears the generator's previous state so wall ids and views from an earlier template
            // are not reused.
            if(HasSupplierOrderImageGenerator())
                _supplierOrderImages.Clear();

            WordDocument subDoc;
            CreateSubDocument(templateFilename, out subDoc);

            // The French and English directives are both accepted, with an optional whitespace
            // character on each side of "=", so "LoopOn = Walls" and "LoopOn=Walls" both match.
            TextSelection[] multipleViewWallStringfound       = subDoc.FindAll(new Regex(@"BouclerSur(\s)?=(\s)?Murs"));
            TextSelection[] multipleViewWallStringfoundEN     = subDoc.FindAll(new Regex(@"LoopOn(\s)?=(\s)?Walls"));
            TextSelection[] multipleViewObserverStringfound   = subDoc.FindAll(new Regex(@"BouclerSur(\s)?=(\s)?Observateur"));
            TextSelection[] multipleViewObserverStringfoundEn = subDoc.FindAll(new Regex(@"LoopOn(\s)?=(\s)?Observers"));
            // The probe copy is closed here; each merge pass opens the template again so that it
            // starts from unmodified content.
            subDoc.Close();

            // A null result from FindAll is taken as "not found". The wall directive wins when a
            // template holds both directives.
            if (multipleViewWallStringfound != null || multipleViewWallStringfoundEN != null)
            {
                var wallIdList = new List<int>();
                // When the generator is missing or gives no wall ids, nothing at all is appended
                // for this template.
                if(HasSupplierOrderImageGenerator() && _supplierOrderImages.GetListOfWallID(out wallIdList))
                {
                    foreach (int wallId in wallIdList)
                    {
                        Debug.Console("WallID - " + wallId.ToString(), _verbose);
                        MergeAndAppendSubDoc(templateFilename, iSubDoc, nHeading, wallId, ref rootDoc);
                    }
                }
            }
            else if (multipleViewObserverStringfound != null || multipleViewObserverStringfoundEn != null)
            {
                // Observer ids are the indices 0 to count-1 of the scene's viewpoints; with zero
                // viewpoints nothing is appended.
                int observerCount = InSituAppli.Scene.GetViewPointsNb();
                for (int observerId = 0; observerId < observerCount; observerId++)
                {
                    MergeAndAppendSubDoc(templateFilename, iSubDoc, nHeading, observerId, ref rootDoc);
                }
            }
            else
            {
                // -1 marks a merge without a loop id; BuildKeywordsDictionnary skips the whole
                // document if a looping export keyword then needs an id.
                MergeAndAppendSubDoc(templateFilename, iSubDoc, nHeading, -1, ref rootDoc);
            }
        }

        /// <summary>
        /// Merges one copy of the template for one loop id and appends it to rootDoc. A missing
        /// file is only logged, and a page-break template adds a break instead of content.
        /// </summary>
        private void MergeAndAppendSubDoc(string templateFilename, int iSubDoc, int nHeading, int nWallID, ref WordDocument rootDoc)
        {
            if (!System.IO.File.Exists(templateFilename))
            {
                if (_verbose)
                    Debug.Console(templateFilename, _verbose);
                return;
            }

            // Any template whose path contains "sautpage" or "pagebreak", in any letter case, is
            // never opened; its content is ignored and only a page break is added.
            if (templateFilename.ToLower().Contains("sautpage") || templateFilename.ToLower().Contains("pagebreak"))
            {
                if (_verbose)
                    Debug.Console("Insert PageBreak", _verbose);

                // A root document without any paragraph gets no break.
                if (rootDoc.LastParagraph != null)
                    rootDoc.LastParagraph.AppendBreak(BreakType.PageBreak);

            }
            else
            {
                if (_verbose)
                    Debug.Console(templateFilename, _verbose);

                // The document name becomes the bookmark around the appended sections; an empty
                // name means no bookmark.
                string     subDocName = InSituAppli.DocGetInfo(iSubDoc, DocInfo.DiDocName);
                WordDocument subDoc;

                CreateSubDocument(templateFilename, out subDoc);

                // The copy is appended only when merging succeeds, so a skipped or failed template
                // leaves rootDoc unchanged.
                if (MergeSubDocument(subDoc, nHeading, nWallID))
                    AppendSubDocument(ref rootDoc, subDocName, subDoc);
       
                subDoc.Close();

                // Clearing here means the next loop pass, for example the next wall id, rebuilds
                // every value instead of reusing this pass's.
                ClearDictionnary();
            }
        }
        
        /// <summary>
        /// Opens the document in read-only mode. The format (.doc or .docx) is detected from the file.
        /// </summary>
        /// <param name="src">Chemin complet</param>

        private void CreateSubDocument(string src, out WordDocument subDoc)
        {
            // Opening read-only means replacements happen only in memory, so the same template
            // file can be merged again for each loop id.
            subDoc = new WordDocument();
            subDoc.OpenReadOnly(src, FormatType.Automatic);
        }

        /// <summary>
        /// Copies every section of subDoc to the end of mainDoc, wrapped in a bookmark, then adds a
        /// line break.
        /// </summary>
        private void AppendSubDocument(ref WordDocument mainDoc, string bookmark, WordDocument subDoc)
        {
            // An empty sub-document adds nothing, not even a bookmark.
            if (subDoc.Sections.Count == 0)
                return;

            // Footers are removed from every sub-document except the one appended to an empty
            // root, so the first template's footers stay in force.
            if (mainDoc.Sections.Count != 0)
                ClearFooter(ref subDoc);

            if (!string.IsNullOrEmpty(bookmark) && (mainDoc.LastParagraph != null))
                mainDoc.LastParagraph.AppendBookmarkStart(bookmark);

            foreach (WSection section in subDoc.Sections)
            {
                // The sections are cloned because the caller closes subDoc right after this; each
                // clone keeps the section break type of its source.
                mainDoc.Sections.Add(section.Clone());
                mainDoc.LastSection.BreakCode = section.BreakCode;
            }

            if (!string.IsNullOrEmpty(bookmark))
                mainDoc.LastParagraph.AppendBookmarkEnd(bookmark);
            
            mainDoc.LastParagraph.AppendBreak(BreakType.LineBreak);
        }

        /// <summary>
        /// Empties the even, odd and first-page footers of each section; when any of them had
        /// content, the section is linked to the previous section's headers and footers.
        /// </summary>
        private void ClearFooter(ref WordDocument document)
        {
            foreach (WSection section in document.Sections)
            {
                bool linkfooter = false;
                HeaderFooter headerFooter;
                headerFooter = section.HeadersFooters[HeaderFooterType.EvenFooter];
                linkfooter = linkfooter || (headerFooter.ChildEntities.Count > 0);
                headerFooter.ChildEntities.Clear();

                headerFooter = section.HeadersFooters[HeaderFooterType.OddFooter];
                linkfooter = linkfooter || (headerFooter.ChildEntities.Count > 0);
                headerFooter.ChildEntities.Clear();

                headerFooter = section.HeadersFooters[HeaderFooterType.FirstPageFooter];
                linkfooter = linkfooter || (headerFooter.ChildEntities.Count > 0);
                headerFooter.ChildEntities.Clear();

                if (linkfooter)
                    section.HeadersFooters.LinkToPrevious = true;
            }
        }

        /// <summary>
        /// Returns false, without changing anything, when the paragraph has no owning text body or
        /// is not among its children.
        /// </summary>
        private bool RemoveParagraph(WParagraph paragraph)
        {
            if (paragraph.OwnerTextBody == null)
                return false;

            int paraIndex = paragraph.OwnerTextBody.ChildEntities.IndexOf(paragraph);

            if (paraIndex < 0)
                return false;

            paragraph.OwnerTextBody.ChildEntities.RemoveAt(paraIndex);
            return true;
        }   

        /// <summary>
        /// Returns true when the document should be appended. Keywords are filled first, then
        /// tables, then "$" is replaced. With no keywords and no tables the result is true. When
        /// BuildKeywordsDictionnary asks to skip, or table markers exist but no table is filled,
        /// the result is false. An exception is shown in a message box and the flags decide the
        /// result: if it is thrown inside ReplaceKeywords, bHasKeywords is true and
        /// bCanReplaceWords is false, so the result is bHasKeywordsProps &amp;&amp; bCanDoTable,
        /// which is false.
        /// </summary>
        private bool MergeSubDocument(WordDocument document, int nHeading, int nWallID=-1)
        {
            bool bHasKeywords      = false;
            bool bHasKeywordsProps = false;
            bool bCanReplaceWords  = false;
            bool bCanDoTable       = false;

            try
            {
                bool bSkipDocument    = false;
                // Starts from an empty dictionary, apart from the two date keywords, so values
                // from the previous sub-document or loop id never leak in.
                ClearDictionnary();

                if (BuildKeywordsDictionnary(document, nHeading, ref bSkipDocument, nWallID ))
                {
                    bHasKeywords   = true;
                    ReplaceKeywords(ref document);
                    bCanReplaceWords = true;
                }
                else if(bSkipDocument)
                {
                    return false;
                }

                // The second ReplaceKeywords pass is needed because TableFindKeywords maps each
                // !TAB marker to the paragraph-removal marker, and that pass removes them along
                // with the reference rows marked by TableAddRow.
                if (TableHasKeywords(document))
                {
                    bHasKeywordsProps = true;
                    if (TableFindAndFillFromKeywords(ref document, nHeading))
                    {
                        ReplaceKeywords(ref document);
                        bCanDoTable = true;
                    }
                    else
                    {
                        return false;
                    }
                }

                // The currency symbol is replaced last, so "$" signs produced by earlier
                // replacements are converted too.
                ReplaceCurrency(ref document);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }

            if (bHasKeywords || bHasKeywordsProps)
            {
                if (!(bHasKeywords && bCanReplaceWords))
                    return bHasKeywordsProps && bCanDoTable;
            }

            return true;
        }

        private void ReplaceCurrency(ref WordDocument document)
        {
            // Every "$" in the document, in whole-word mode and without case matching, becomes the
            // scene's currency symbol.
            document.Replace("$", 
                             InSituAppli.Scene.SceneGetKeywordInfo("@Scene.DeviseSymbole()"), 
                             false, true);
        }
      
        /// <summary>
        /// Adds the image named by the first parameter of an InsertImage keyword, resolved against
        /// docDirPath, to the paragraph that holds the keyword. No parameter, or a file that does
        /// not exist, adds nothing and is not reported.
        /// </summary>
        private void InsertImage(string docDirPath, string keyword, IWParagraph newPara)
        {
            List<string> parameters = Helper.ExtractParameters(keyword,
                                            "InsertImage",
                                            "(", ")");
            
            if( parameters.Count == 0)
            {
                return;
            }

            // Besoin d'un chemin complet et d'un nom de fichier avec extension
            string imageFileName = System.IO.Path.Combine(docDirPath, parameters[0]);

            if (System.IO.File.Exists(imageFileName) )
            {
                newPara.AppendPicture(Image.FromFile(imageFileName));
            }            
        }

        /// <summary>
        /// Remplace le document avec les informations contenu dans le dictionnaire.
        /// </summary>
        /// <param name="document">Dcument a traiter</param>
        private void ReplaceKeywords(ref WordDocument document)
        {
            // Replacement is case-sensitive and matches inside words; price keys first go through
            // WindowsNumberFormatInfo. The paragraph-marker cleanup runs before the line-marker
            // cleanup, so a row holding both kinds loses its marked paragraphs first and is then
            // removed as a whole.
            foreach (var keyValuePair in Keyword2InfoDictionnary)
            {
                string keyValue = WindowsNumberFormatInfo(keyValuePair.Key, keyValuePair.Value);
                document.Replace(keyValuePair.Key, keyValue, true, false);
                Debug.Console("ReplaceKeywords (" + keyValuePair.Key + ",\"" + keyValue + "\")", _verbose);
            }

            CleanUp(ref document, new Regex("XXX Paragraph XXX"));
            CleanUp(ref document, new Regex("XXX Line  XXX"));
        }

        /// <summary>
        /// True for any keyword that carries a loop directive in French or English.
        /// </summary>
        private bool IsMultiView(string keyword)
        {
            return keyword.Contains("LoopOn") || keyword.Contains("BouclerSur");
        }

        /// <summary>
        /// True when the loop is over walls or observers, the cases that need an id from
        /// MultipleMergeAndAppendSubDoc.
        /// </summary>
        private bool NeedMultiViewWithId(string keyword)
        {
            return keyword.Contains("Murs") || keyword.Contains("Walls")
                || keyword.Contains("Observateur") || keyword.Contains("Observers");
        }

        /// <summary>
        /// Construit le dictionary des mots cles des objectifs pour chaque mot clé présent dans le
        /// document.
        /// </summary>
        /// <param name="document">Document en cours</param>
        /// <param name="nHeading">Heading</param>
        /// <returns>Vrai si dictionnaire construit sans encombre faux sinon</returns>
        private bool BuildKeywordsDictionnary(WordDocument document, int nHeading, ref bool bSkipDocument, int multiViewId = -1)
        {
            // Matches "@" followed by one of the listed French or English namespaces, an optional
            // ".Member" and an optional parenthesised argument that ends at the first ")". An
            // argument cannot contain ")", for example "@Heading.Total(,2)" is matched whole.
            // Returns false with bSkipDocument unchanged when nothing matches.
            TextSelection[] keywordsfound = document.FindAll(new Regex(@"@(InsertImage|Traduire|Translate|Appli|Client|Système|Fournisseur|Base|Scène|Rubrique|Objet|Interne|Customer|System|Supplier|Scene|Heading|Object|Internal)\.?(\w+)?(\(([^\)]+)?\)?)"));
            
            if (keywordsfound == null || keywordsfound.Length == 0)
                return false;
            
            //And i add them to the Dictionary
            bool bOk = true;
            for (int i = 0; i < keywordsfound.Length; i++)
            {
                try
                {
                    var keywordFound = keywordsfound[i];
                    // Keywords are handled in document order, so a text that occurs more than once
                    // is looked up only at its first occurrence.
                    if (keywordFound == null)
                        continue;

                    string key   = keywordFound.SelectedText;
                    string value = string.Empty;
                    string sValue = string.Empty;
                    
                    // Export keywords put a picture into the keyword's own paragraph and map the
                    // keyword to an empty string, so the keyword text vanishes when replacements
                    // run.
                    if (key.Contains(".Export"))
                    {
                        // A looping wall or observer export met while no id was given makes the
                        // caller drop the whole document, not just this keyword.
                        if(IsMultiView(key) && NeedMultiViewWithId(key) && multiViewId == -1)
                        {
                            bSkipDocument = true;
                            return false;
                        }
                        //L'objectif est un export d'image, je construits l'image et je la logs sans l'afficher
                        WTextRange[] textRanges = keywordFound.GetRanges();
                        if (textRanges.Length != 0)
                        {
                            // On utilise le numero de telechargement comme part du nom d'image pour eviter 
                            // les doublons
                            int tempIdForKeyword = DateTime.Now.Minute + (DateTime.Now.Second * 1000) + DateTime.Now.Millisecond;
                            
                            // Stops the whole document only when the export failed and also asked
                            // to skip, as happens when an observer's name does not contain the
                            // filter; other failures just leave the paragraph without a picture.
                            if (!AppendPicture(tempIdForKeyword, multiViewId, key, textRanges[0].OwnerParagraph, ref bSkipDocument) && bSkipDocument )
                            {
                                return false;
                            }
                            
                            value = string.Empty;
                        }
                    }
                    else if (key.Contains("InsertImage"))
                    {
                        // The InsertImage keyword is mapped to an empty string after the image
                        // goes in, so its text disappears.
                        WTextRange[] textRanges = keywordFound.GetRanges();
                        if (textRanges.Length != 0)
                        {
                            InsertImage(ConfigDocDirPath, key, textRanges[0].OwnerParagraph);
                            value = string.Empty;
                        }
                    }
                    else
                    {
                        //La cel n'a pas encore été traiter
                        if (!Keyword2InfoDictionnary.ContainsKey(key))
                        {
                            if (key.Contains("Quantité") || key.Contains("Quantity"))
                            {
                                Debug.bp();
                            }

                            string[] resultOnList = null;

                            string keyToSearch = key;
                            string arg = key;

                            // arg is the prefix Helper.Extract uses to find a heading list; when
                            // the key holds both French and English forms, the English one wins.
                            if (key.Contains("@Rubrique"))
                                arg = "@Rubrique";

                            if(key.Contains("@Heading"))
                                 arg = "@Heading";

                            if ((key.Contains("@Rubrique")) ||
                                (key.Contains("@Heading")))
                            {
                                // The empty first argument is filled with the one-indexed heading
                                // number from ALVIMEX.Maths.Convert.ToOneIndexed(nHeading). If
                                // that number is 3, "@Heading.Total(,2)" becomes
                                // "@Heading.Total(3,2)".
                                if (key.Contains("(,"))
                                {
                                    keyToSearch = key.Replace("(,", "(" + ALVIMEX.Maths.Convert.ToOneIndexed(nHeading).ToString() + ",");
                                }
                                else if (key.Contains("()"))
                                {
                                    // An empty argument list gets the heading number alone; with
                                    // 3, "@Heading.Total()" becomes "@Heading.Total(3)".
                                    keyToSearch = key.Replace("(", "(" + ALVIMEX.Maths.Convert.ToOneIndexed(nHeading).ToString());
                                }
                                else if (key.Contains("{") && key.Contains("}"))
                                {
                                    // A braced list sums one value for each listed heading:
                                    // "@Heading.Total({1,4},2)" becomes
                                    // "@Heading.Total(LoopOnHeadings,2)" with the list "1,4", and
                                    // each part is looked up later with the placeholder replaced.
                                    string listOfHeading = Helper.Extract(key, arg, "{", "}");
                                    keyToSearch = key.Replace("{" + listOfHeading + "}", "LoopOnHeadings");
                                    // Any braces still left after the list is swapped for the
                                    // placeholder are dropped, so they do not reach the scene
                                    // query.
                                    keyToSearch = keyToSearch.Replace("{", string.Empty);
                                    keyToSearch = keyToSearch.Replace("}", string.Empty);
                                    
                                    resultOnList = listOfHeading.Split(',');
                                }
                            }

                            // Translation keywords take one or two parameters; with two, value
                            // stays empty and the keyword is handled as not found below.
                            if (key.Contains("Translate") || 
                                key.Contains("Traduire"))
                            {
                                string reference = string.Empty;
                                if(key.Contains("Translate"))                                 
                                {
                                    reference = "Translate";
                                }
                                else if (key.Contains("Traduire"))
                                {
                                    reference = "Traduire";
                                }                                    

                                List<string> parameters = Helper.ExtractParameters(key,
                                                reference,
                                                "(", ")");

                                // Any other parameter count skips this keyword without adding it,
                                // so its text stays in the document unchanged.
                                if (parameters.Count != 1 && parameters.Count != 2)
                                    continue;

                                if(parameters.Count == 1)
                                    value = DocEngineDico.TranslateFromWordDico(InSituAppli, parameters[0]);
                            }
                            else if (resultOnList != null && resultOnList.Length != 0)
                            {
                                // Trace for "@Heading.Total(LoopOnHeadings,1)" when heading 1
                                // gives 12.5 and heading 4 gives 1.25: the sum is 13.75, and since
                                // ",1)" is present it is rounded to 13.8. The result is written
                                // with the current culture.
                                double sum = 0.0;
                                foreach (var headingIndexAsString in resultOnList)
                                {
                                    string keyToSearchPart = keyToSearch.Replace("LoopOnHeadings", headingIndexAsString);
                                    double partialValue = ALVIMEX.StringTools.Convert.ToDouble(InSituAppli.Scene.SceneGetKeywordInfo(keyToSearchPart));
                                    sum += partialValue;
                                }
                                // Spaces are removed first so ", 2)" and ",2)" select the same
                                // rounding; with neither, the sum is kept unrounded.
                                keyToSearch = keyToSearch.Replace(" ", string.Empty);
                                if (keyToSearch.Contains(",2)"))
                                {
                                    sum = Math.Round(sum, 2);
                                }
                                else if (keyToSearch.Contains(",1)"))
                                {
                                    sum = Math.Round(sum, 1);
                                }
                                value = sum.ToString();
                            }
                            else
                            {
                                // Without a heading list or a translation, the scene answers for
                                // the whole keyword, after any heading number was put in.
                                value = InSituAppli.Scene.SceneGetKeywordInfo(keyToSearch);
                            }

                            // The scene gives back the key itself, or an empty string, when it has
                            // no value; both mean not found.
                            bool bNotFoundValue = value == keyToSearch || string.IsNullOrEmpty(value);
                            bool bIsZeroValue   = false;
                            sValue = string.Empty;
                            // A numeric value equal to zero is kept in sValue, so a plain zero can
                            // still be printed when no formatting rule below removes it.
                            if(!bNotFoundValue && Helper.IsNumber(value) && System.Convert.ToDouble(value) == 0.0)
                            {
                                bIsZeroValue = true;
                                sValue       = value;
                            }

                            // The first range in a blue colour removes its whole paragraph and
                            // ends the scan. A cyan or single-underlined range makes the value a
                            // row-removal marker prefixed with the keyword index: keyword 5 gives
                            // "5 XXX Line  XXX". After replacement, CleanUp removes that table
                            // row, or the paragraph when outside a table.
                            if(bNotFoundValue || bIsZeroValue)                            
                            {
                                value = string.Empty;
                                //Clearing values
                                var textRanges = keywordFound.GetRanges();

                                if(textRanges != null)
                                {
                                    for (int j = 0; j < textRanges.Length; j++)
                                    {
                                        var range     = textRanges[j];
                                        if (bNotFoundValue || bIsZeroValue)
                                        {
                                            if (range.CharacterFormat.TextColor.Name == "ff0000ff") //Blue
                                            {
                                                if (range.OwnerParagraph == null)
                                                    continue;

                                                RemoveParagraph(range.OwnerParagraph);
                                                break;
                                            }
                                            else if (range.CharacterFormat.TextColor.Name == "ff00ffff") //Cyan
                                                value = i.ToString() + " XXX Line  XXX";//Marqueur pour suppression de la ligne
                                            else if (range.CharacterFormat.UnderlineStyle == UnderlineStyle.Single)
                                                value = i.ToString() + " XXX Line  XXX";//Marqueur pour suppression de la ligne
                                        }
                                    }
                                }
                            }
                        }
                    }
                    //Si la valeur n'est pas deja presente dans le dictionnaire je l'ajoute
                    if (!Keyword2InfoDictionnary.ContainsKey(key))
                    {
                        // The marker and zero rules meet here. A zero with no special formatting
                        // gets back its "0" through sValue, while a "PTVente" key always keeps
                        // value, so its zero becomes empty. A not-found key with no formatting is
                        // stored as an empty string and its text disappears.
                        if (key.Contains("DuJour"))
                        {
                            Debug.Console("[Dict.Add] : (" + key + ", \"" + value + "\")", _verbose);
                        }
                        Debug.Console("[Dict.Add] : (" + key + ", \"" + value + "\")", _verbose);
                        if (key.Contains("PTVente"))
                        {
                            Keyword2InfoDictionnary.Add(key, value);
                        }
                        else if (string.IsNullOrEmpty(value) && !string.IsNullOrEmpty(sValue))
                        {
                            Keyword2InfoDictionnary.Add(key, sValue);
                        }
                        else
                        {
                            Keyword2InfoDictionnary.Add(key, value);
                        }
                    }
                }
                catch (Exception e)
                {
                    // A failure on one keyword is logged and the loop goes on with the next one,
                    // so the dictionary may lack that entry and its text stays in the document.
                    Debug.Console("BuildKeywordsDictionnary failed with keyword[" + i.ToString() + "] : " + e.Message, _verbose);
                }
            }
            
            return bOk;
        }

        /// <summary>
        /// Exports one picture chosen by the keyword and the loop setting, and returns the file
        /// path through tempImageFilePath. The tests run in order: object export, wall loop,
        /// worktop loop, observer loop, then scene view. A keyword matching none of them returns
        /// false with an empty path. For walls and worktops, success is reported whatever the
        /// generator returns.
        /// </summary>
        public bool CreatePicture(AppliComponent appli, 
                                    ExportViewOptions exportViewOptions, 
                                    int objectId,
                                    int wallId,
                                    string keyword,
                                    ref bool bSkipDocument,
                                    ref string tempImageFilePath) 
        {
            bSkipDocument                       = false;
            bool       exportSuccessfull        = false;

            
            // Object exports are tested first, so an object keyword that also carries a loop
            // setting is still exported as a single object image to the bitmap path.
            if (keyword.Contains( "Objet.ExportImage" ) || keyword.Contains( "Object.ExportImage" ) )
            {
                tempImageFilePath                    = exportViewOptions.ImageFilePathBitmap;
                exportSuccessfull                    = appli.Scene.ObjectExportImage(    objectId,  
                                                                                         false, 
                                                                                         exportViewOptions.ViewMode, 
                                                                                         tempImageFilePath, 
                                                                                         exportViewOptions.XRes, 
                                                                                         exportViewOptions.YRes, 
                                                                                         string.Empty, 
                                                                                         true, 
                                                                                         100, 
                                                                                         2); 
            }
            else if (exportViewOptions.LoopOn.Contains("Murs")
                        || keyword.Contains("Walls"))
            {
                string tempPicPath = SceneDocDir;
                // Wall and worktop views come from the image generator created in InitMembers,
                // which also decides the file path it returns.
                tempImageFilePath = _supplierOrderImages.ExportView( tempPicPath, 
                                                                     CallParamData.IsSupplierOrder(), 
                                                                     exportViewOptions, 
                                                                     wallId);
                exportSuccessfull = true;
            }
            else if (exportViewOptions.LoopOn.Contains("PT")
                        || keyword.Contains("Worktops"))
            {
                string tempPicPath = SceneDocDir;
                tempImageFilePath = _supplierOrderImages.ExportView( tempPicPath, 
                                                                     CallParamData.IsSupplierOrder(), 
                                                                     exportViewOptions, 
                                                                     wallId);
                exportSuccessfull = true;
            }
            else if (exportViewOptions.LoopOn.Contains("Observateur")
                        || exportViewOptions.LoopOn.Contains("Observers"))
            {
                // For observer loops the wallId argument is the viewpoint index. A viewpoint whose
                // name does not contain a non-empty Filter sets bSkipDocument, which drops the
                // whole document.
                var observerName = appli.Scene.ViewPointGetInfo(wallId, ViewPointInfo.VpiName);
                if (!string.IsNullOrEmpty(exportViewOptions.Filter)
                    && !observerName.Contains(exportViewOptions.Filter))
                {
                    bSkipDocument = true;
                    return false;
                }
                
                // The current view mode is saved and put back after the export, even when the
                // viewpoint cannot be set, so later exports and the user's view are not left in
                // the export mode.
                ViewMode  vm                = appli.Scene.ViewGetMode();
                appli.Scene.ViewSetMode(exportViewOptions.ViewMode);
                if (appli.Scene.ViewSetObserverViewPoint(wallId))
                {
                    tempImageFilePath               = exportViewOptions.ImageFilePathBitmap;
                    exportSuccessfull               = appli.Scene.FileExportImage(tempImageFilePath,
                                                          exportViewOptions.XRes, 
                                                          exportViewOptions.YRes, 
                                                          string.Empty, 
                                                          true,
                                                          100,
                                                          2);
                }
                appli.Scene.ViewSetMode(vm);                
            }
            else if (keyword.Contains("Scène.ExportVue") || keyword.Contains("Scene.ExportView"))
            {
                // The view mode is switched before checking whether it yields the requested bitmap
                // or vector kind, because the check reads the mode now in effect.
                ViewMode  vm        = appli.Scene.ViewGetMode();
                appli.Scene.ViewSetMode(exportViewOptions.ViewMode);
                tempImageFilePath   = exportViewOptions.ImageFilePath;
                
                // When the view cannot be exported in the requested bitmap or vector form, the
                // saved view mode is restored and the method returns.
                if(SceneComponent.IsBitmapOrVectorial( InSituAppli.Scene.ViewGetMode() ) != exportViewOptions.IsBitmapOrVectorial)
                {
                    appli.Scene.ViewSetMode(vm);
                    return false;
                }
                
                exportSuccessfull   = appli.Scene.FileExportImage(  exportViewOptions.ImageFilePath,
                                                                    exportViewOptions.XRes, 
                                                                    exportViewOptions.YRes, 
                                                                    "", 
                                                                    true,
                                                                    100,
                                                                    2);

                appli.Scene.ViewSetMode(vm);
            }

            return exportSuccessfull;
        }

        /// <summary>
        /// Ajoute l image en cours au document et attribue a l'image le formatage sur le paragraphe
        /// passe en argument.
        /// </summary>
        /// <param name="filePath">Chemin complet image en cours</param>
        /// <param name="exportViewOptions"></param>
        /// <param name="newPara">Paragraphre au quel on souhaite ajouter l'image</param>
        public bool AppendPicture(string filePath, ExportViewOptions exportViewOptions, IWParagraph newPara)
        {
            bool appendSuccessfull = false;

            if( !ALVIMEX.IO.Path.FilePathExists( filePath, false ) )
            {
                return false;
            }

            // The flag is reset from the file itself, so the branch below follows the real file
            // type and not the keyword's request.
            exportViewOptions.IsBitmapOrVectorial = ALVIMEX.IO.Path.IsImageBitmap( filePath );

            if (exportViewOptions.IsBitmapOrVectorial)
            {
                Image fileImage = Image.FromFile(filePath);
                if (fileImage != null)
                {
                    IWPicture selectedPicture = null;
                    if(exportViewOptions.CanScale())
                        selectedPicture = newPara.AppendPicture(ImageHelper.ScaleImage(fileImage, exportViewOptions.XRes, exportViewOptions.YRes));
                    else
                        selectedPicture = newPara.AppendPicture(fileImage);

                    if (selectedPicture != null)
                    {
                        appendSuccessfull = true;
                    }
                }
            }
            else
            {
                Metafile emfVectorSheetImage   = new Metafile(filePath);

                GraphicsUnit pageUnit = GraphicsUnit.Millimeter;

                emfVectorSheetImage.GetBounds(ref pageUnit);

                MetafileHeader metafileHeader = emfVectorSheetImage.GetMetafileHeader();

                double xMinIn    = 0;
                double yMinIn    = 0;
                double xMaxIn    = 0;
                double yMaxIn    = 0;

                int XfactoTemp = 1;
                int YfactoTemp = 1;

                InSituAppli.SceneComponent.GetBndBox2d(exportViewOptions.ViewMode, ref xMinIn, ref yMinIn, ref xMaxIn, ref yMaxIn);

                double physicalDimensionFactor = 0.1;
                // Trace: a metafile 20000 by 15000 in physical size, with a coefficient of 1,
                // gives 2000 by 1500 here.
                double pictureWidth  = emfVectorSheetImage.PhysicalDimension.Width * physicalDimensionFactor * InSituAppli.SceneComponent.Scene2MillimeterCoeff;
                double pictureHeight = emfVectorSheetImage.PhysicalDimension.Height * physicalDimensionFactor * InSituAppli.SceneComponent.Scene2MillimeterCoeff;

                // Each axis gets the whole-number ratio of picture size to requested size plus
                // one, so the image fits. With requested Width and Height of 100, the trace gives
                // 21 and 16, and the larger, 21, is kept. A zero size leaves that axis at 1.
                if(exportViewOptions.Width != 0.0)
                    XfactoTemp = (int)(pictureWidth / exportViewOptions.Width) + 1;

                if (exportViewOptions.Height != 0.0)
                    YfactoTemp = (int)(pictureHeight / exportViewOptions.Height) + 1;

                exportViewOptions.ScaleFactorInverted = Math.Max(XfactoTemp, YfactoTemp);

                // An explicit Scale other than 0 and 1 replaces the fitted value: Scale 0.02 gives
                // Round(1 / 0.02, 2) = 50.
                if (exportViewOptions.Scale != 1.0 && exportViewOptions.Scale != 0.0)
                    exportViewOptions.ScaleFactorInverted = Math.Round(1.0 / exportViewOptions.Scale, 2);

                // The factor is raised to the next value in the list from 10 to 1000, so 21
                // becomes 25 and 7 becomes 10. Above 1000 it is kept as it is.
                if (exportViewOptions.FitToKnownScale)
                {
                    if (exportViewOptions.ScaleFactorInverted <= 10.0)
                        exportViewOptions.ScaleFactorInverted = 10.0;
                    else if (exportViewOptions.ScaleFactorInverted <= 20.0)
                        exportViewOptions.ScaleFactorInverted = 20.0;
                    else if (exportViewOptions.ScaleFactorInverted <= 25.0)
                        exportViewOptions.ScaleFactorInverted = 25.0;
                    else if (exportViewOptions.ScaleFactorInverted <= 30.0)
                        exportViewOptions.ScaleFactorInverted = 30.0;
                    else if (exportViewOptions.ScaleFactorInverted <= 33.33)
                        exportViewOptions.ScaleFactorInverted = 33.33f;
                    else if (exportViewOptions.ScaleFactorInverted <= 40.0)
                        exportViewOptions.ScaleFactorInverted = 40.0;
                    else if (exportViewOptions.ScaleFactorInverted <= 50.0)
                        exportViewOptions.ScaleFactorInverted = 50.0;
                    else if (exportViewOptions.ScaleFactorInverted <= 100.0)
                        exportViewOptions.ScaleFactorInverted = 100.0;
                    else if (exportViewOptions.ScaleFactorInverted <= 200.0)
                        exportViewOptions.ScaleFactorInverted = 200.0;
                    else if (exportViewOptions.ScaleFactorInverted <= 500.0)
                        exportViewOptions.ScaleFactorInverted = 500.0;
                    else if (exportViewOptions.ScaleFactorInverted <= 1000.0)
                        exportViewOptions.ScaleFactorInverted = 1000.0;
                }

                // A zero factor, for example from Scale 300 rounding to 0.00, adds no picture and
                // returns false.
                if (exportViewOptions.ScaleFactorInverted != 0.0)
                {
                    // Trace: a factor of 25 with a coefficient of 1 gives (1 / 25) * (1 / 0.1) =
                    // 0.4, so both axes are shown at a 40 percent scale.
                    double divider = (1.0 / exportViewOptions.ScaleFactorInverted) * (InSituAppli.SceneComponent.Scene2MillimeterCoeff / physicalDimensionFactor);
                    float  ratio   = (float)(100.0 * divider);

                    IWPicture selectedPicture = newPara.AppendPicture(emfVectorSheetImage);

                    if (selectedPicture != null)
                    {
                        selectedPicture.WidthScale  = ratio;
                        selectedPicture.HeightScale = ratio;
                        appendSuccessfull = true;
                    }
                }
            }

            return appendSuccessfull;
        }
        

        /// <summary>
        /// Adds a picture for one object to newPara. It uses the cached resource from BuildCache
        /// when the article is cached, and otherwise exports a new picture with CreatePicture. It
        /// then adds the observer-name and scale keywords if they are still missing, and records
        /// exported files for deletion. It returns whether a picture was added.
        /// </summary>
        private bool AppendPicture( int objectId,
                                    int wallId,
                                    string keyword, 
                                    IWParagraph newPara, 
                                    ref bool bSkipDocument)
        {
            //Repertoire des documents de la scene, initialise dans InitMembers
            string tempPicPath = SceneDocDir;            
            string strTempCompleteName = string.Empty;
            bool bTemporaryFile = true;
            bool bCanAddPicture = false;
            bool appendSuccessfull = false;
            var exportViewOptions = new ExportViewOptions(keyword);
            var article = new Article( InSituAppli, objectId);

            // Added to improve catalog resource cache
            if (Article2RessourceDictionnary.ContainsKey(article))
            {
                string articleResPath;
                if (Article2RessourceDictionnary.TryGetValue(article, out articleResPath) && System.IO.File.Exists(articleResPath))
                {
                    strTempCompleteName = articleResPath;
                    // Cached resources belong to the catalog cache, so they are not put on the
                    // deletion list.
                    bTemporaryFile      = false;
                    bCanAddPicture      = true;
                }
            }
            else if (exportViewOptions.IsValid)
            {
                // Both output paths are named after the object id, so two exports for the same id
                // in one folder overwrite each other's file.
                exportViewOptions.ImageFilePathBitmap = System.IO.Path.Combine( tempPicPath, objectId.ToString() + ".png" );
                exportViewOptions.ImageFilePathMetafile = System.IO.Path.Combine( tempPicPath, objectId.ToString() + ".emf" );

                if(CreatePicture(InSituAppli, exportViewOptions, objectId, wallId, keyword, ref bSkipDocument, ref strTempCompleteName))
                {
                    bCanAddPicture = true;

                    // The observer name is stored once for each dictionary lifetime under both the
                    // French and English keys, using wallId as the viewpoint index, with the
                    // Filter text cut out. For a name "Kitchen-Doc" and filter "-Doc", both keys
                    // give "Kitchen".
                    if(!Keyword2InfoDictionnary.ContainsKey("@Scène.NomObservateur()") &&
                        !Keyword2InfoDictionnary.ContainsKey("@Scene.ObserverName()"))
                    {
                        string ObserverName = InSituAppli.Scene.ViewPointGetInfo(wallId, ViewPointInfo.VpiName);                        
                        if(!string.IsNullOrEmpty(exportViewOptions.Filter))
                            ObserverName = ObserverName.Replace(exportViewOptions.Filter, string.Empty);
                        Keyword2InfoDictionnary.Add("@Scène.NomObservateur()", ObserverName);
                        Keyword2InfoDictionnary.Add("@Scene.ObserverName()", ObserverName);
                    }
                }
            }

            if (bCanAddPicture) 
            {
                appendSuccessfull = AppendPicture(  strTempCompleteName, 
                                                    exportViewOptions,
                                                    newPara);

                // The scale factor of a vector view is computed while the picture is appended, so
                // the scale keywords are filled only after it.
                if(exportViewOptions.ScaleFactorInverted != 1.0)
                {
                    if(!Keyword2InfoDictionnary.ContainsKey("@Scène.Echelle()") &&
                        !Keyword2InfoDictionnary.ContainsKey("@Scene.ViewScale()"))
                    {
                        string ScaleRatio = "1:" + exportViewOptions.ScaleFactorInverted.ToString();
                        Keyword2InfoDictionnary.Add("@Scène.Echelle()", ScaleRatio);
                        Keyword2InfoDictionnary.Add("@Scene.ViewScale()", ScaleRatio);
                    }
                }
            }

            // Any exported path is queued, even when adding the picture failed, so a file written
            // by a partly failed export is still deleted by CleanUp().
            if (bTemporaryFile && !string.IsNullOrEmpty(strTempCompleteName))
            {
                _temporaryImageFileListToDelete.Add(strTempCompleteName);
            }
            
            return appendSuccessfull;
        }

        /// <summary>
        /// Clears the keyword dictionary and deletes the temporary images collected by all merges.
        /// Any exception is swallowed: if one delete throws, the rest of the list is neither
        /// deleted nor cleared.
        /// </summary>
        public void CleanUp()
        {
            try
            {
                ClearDictionnary();

                foreach (var fileToDelete in _temporaryImageFileListToDelete)
                {
                    ALVIMEX.IO.File.Delete( fileToDelete );
                }

                if (_temporaryImageFileListToDelete != null)
                    _temporaryImageFileListToDelete.Clear();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Recheche un mot cles specifiant si le document a une table a generer ou non.
        /// </summary>
        /// <param name="document">Dcoument a traiter</param>
        private bool TableHasKeywords(WordDocument document)
        {
            // Looks for a table marker such as "!TAB1 -fact": "!TAB", one digit, a space, "-" and
            // a word, then the rest of the text. Only tables 1 to 9 can be addressed.
            TextSelection[] keywordsfound = document.FindAll(new Regex(@"\!TAB\d \-\w+(.*)"));
            return keywordsfound != null && keywordsfound.Length != 0;
        }

        /// <summary>
        /// Merges the table with sub-document.
        /// </summary>
        /// <param name="document">Sous Dcoument a traiter</param>
        /// <param name="nHeading">Nome de rubrique actuel</param>
        private bool TableFindAndFillFromKeywords(ref WordDocument document, int nHeading)
        {
            // Reads every table marker and fills its table; the result is true when at least one
            // table got rows. When a marker cannot be read or its table stays empty,
            // MergeSubDocument gets false and drops the document.
            TextSelection[] keywordsfound = document.FindAll(new Regex(@"\!TAB\d \-\w+(.*)"));
            
            if (keywordsfound == null || keywordsfound.Length == 0)
                return false;

            int tableCounter = 0;
            for (int i = 0; i < keywordsfound.Length; i++)
            {
                KeywordTable currentTable = null;
                if (TableFindKeywords(ref document, nHeading, keywordsfound[i].SelectedText, out currentTable))
                {
                    if (TableFillFromKeywords(ref document, currentTable))
                    {
                        tableCounter++;
                    }
                }
            }

            return tableCounter > 0;
        }

        /// <summary>
        /// Reads one table marker and its column keywords into a KeywordTable. Each marker and
        /// keyword is mapped to the paragraph-removal marker, so the second ReplaceKeywords pass
        /// and CleanUp delete the marker text.
        /// </summary>
        private bool TableFindKeywords(ref WordDocument document, int nHeading, 
            string tabProperties, out KeywordTable wordTableKeyword)
        {
            wordTableKeyword = null;

            if (string.IsNullOrEmpty(tabProperties))
                return false;

            if (!Keyword2InfoDictionnary.ContainsKey(tabProperties))
            {
                Keyword2InfoDictionnary.Add(tabProperties, "XXX Paragraph XXX");
            }
            // The table number is the single digit after "!TAB" and counts from 1; a number above
            // the table count of the first section fails. Only the first section's tables are
            // used.
            Match tabKeywordValue = Regex.Match(tabProperties, @"\!TAB\d");

            if (!tabKeywordValue.Success)
                return false;

            string tabIndex = tabKeywordValue.Value.Replace("!TAB", string.Empty);
            if (string.IsNullOrEmpty(tabIndex))
                return false;

            int iTable = System.Convert.ToInt32(tabIndex);

            if (document.Sections[0].Tables.Count < iTable)
                return false;

            // Column keywords look like "!TAB1C2P1 -Object.Name()": table 1, column 2, paragraph
            // 1, then the keyword after " -".
            TextSelection[] textSelectionKeywordFound = document.FindAll(new Regex(@"\!TAB" + iTable + @"C\dP\d \-\w+\.\w+(\(([^\)]+)?\)?|(\((\D),(\D)\)))"));

            if (textSelectionKeywordFound == null || textSelectionKeywordFound.Length == 0)
                return false;

            wordTableKeyword = new KeywordTable();
            // The table and column numbers become zero-based indices here, the form that
            // TableFillFromKeywords and TableAddRow use to index the document.
            wordTableKeyword.WordTableIndex         = ALVIMEX.Maths.Convert.FromOneIndexed(iTable);
            wordTableKeyword.HeadingIndex           = nHeading;
            // Options are found as text in the marker, in any letter case. For example "-fact"
            // turns on Facto, and "-ord" treats the table as a supplier order.
            wordTableKeyword.Facto                  = tabProperties.ToLower().Contains("-fact");
            wordTableKeyword.Bill                   = tabProperties.ToLower().Contains("-bill");
            wordTableKeyword.Kwn                    = tabProperties.ToLower().Contains("-kwn");
            wordTableKeyword.Order                  = tabProperties.ToLower().Contains("-ord");
            wordTableKeyword.RemoveTopSeparatorItem = tabProperties.ToLower().Contains("-remtopsepitem");

            KeywordsColumn currentColumn = null;
            ParagraphKeyword paragraphKeyword = null;
                    
            for (int i = 0; i < textSelectionKeywordFound.Length; i++)
            {
                try
                {
                    var keywordFound = textSelectionKeywordFound[i];
                    if (keywordFound == null)
                        continue;

                    string content = keywordFound.SelectedText;
                    // Add throws for a keyword text already in the dictionary; the catch logs it,
                    // so a repeated keyword text is not added to its column a second time.
                    Keyword2InfoDictionnary.Add(content, "XXX Paragraph XXX");

                    // Trace for "!TAB1C2P1 -Object.Name()": value is "Object.Name()", and tabId
                    // becomes "2P1" once "!TAB1" and "C" are removed, giving column 2.
                    string value = Helper.SubStringAfter(content, "-", false);
                    string tabId = Helper.SubStringBefore(content, "-", false).Trim().Replace("!TAB" + iTable.ToString(), string.Empty).Replace("C", string.Empty);

                    var  columnArrayIndex = System.Convert.ToInt32(Helper.SubStringBefore(tabId, "P", false));
                    columnArrayIndex  = ALVIMEX.Maths.Convert.FromOneIndexed(columnArrayIndex);

                    var rowItem = ALVIMEX.Maths.Convert.FromOneIndexed(System.Convert.ToInt32(Helper.SubStringAfter(tabId, "P", false)));

                    // A new column is started whenever the column number changes, so keywords must
                    // be grouped by column in the document; going back to an earlier column
                    // creates a second entry for the same index.
                    if (currentColumn == null || columnArrayIndex != currentColumn.Index)
                    {
                        currentColumn = new KeywordsColumn();
                        currentColumn.Index = columnArrayIndex;
                        wordTableKeyword.Add(currentColumn);
                    }

                    // Within a column, paragraph keywords keep the order they are found in, and
                    // TableAddRow fills the cell's paragraphs in that order.
                    if (columnArrayIndex == currentColumn.Index)
                    {
                        paragraphKeyword = new ParagraphKeyword();
                        paragraphKeyword.Content = value;
                        currentColumn.ParagraphsKeywords.Add(paragraphKeyword);
                    }
                }
                catch (Exception e)
                {
                    Debug.Console("FindTableKeywords[" + i.ToString() + "] : " + e.Message, _verbose);
                }
            }

            return true;
        }
 
        /// <summary>
        /// Opens a sub-document and fill associated table.
        /// </summary>
        /// <param name="document">Nome de rubrique actuel</param>
        /// <returns>True if ok false sinon</returns>
        public bool TableFillFromKeywords(ref WordDocument document, KeywordTable wordTableKeyword)
        {
            var section = document.Sections[0];
            // WordTableIndex is zero-based, so index 2 needs at least three tables in the first
            // section.
            if ((wordTableKeyword.WordTableIndex + 1) > section.Tables.Count)
                return false;

            // Il peut y avoir deux tables dans le document
            // lorsque une table est vide, l'espace entre les deux est trop large,
            // lorsqu'il n'y a pas deux lignes dans la table il faudrait ne jamais utiliser la premiere mais la 2de.
            WTable wordTableRef = section.Tables[wordTableKeyword.WordTableIndex] as WTable;

            // A chosen table with one row is replaced by the next table, when there is one.
            if(section.Tables.Count > wordTableKeyword.WordTableIndex + 1 && wordTableRef.Rows.Count == 1)
                wordTableRef = section.Tables[wordTableKeyword.WordTableIndex + 1] as WTable;
            
            // rubrique doit etre le numero et non pas l index
            int headingObjectCount = InSituAppli.Scene.HeadingGetObjectsNb( wordTableKeyword.HeadingIndex, wordTableKeyword.Facto );
            var addedRowCount = 0;

            if (headingObjectCount > 0)
            {
                Article currentArticle  = null;
                Article parentArticle   = null;
                Articles indirectLinkedArticles = new Articles();

                var bIsLastComponent = false;
                // Supplier filtering applies when the call parameters ask for it or when the table
                // marker has the "-ord" option.
                var bIsSupplierOrder = CallParamData.IsSupplierOrder() || wordTableKeyword.Order;

                for (int i = 0; i < headingObjectCount; i++)
                {
                    int objectId                = InSituAppli.Scene.HeadingGetObjectId( wordTableKeyword.HeadingIndex, wordTableKeyword.Facto, i );
                    int numberOfOccurrences     = InSituAppli.Scene.HeadingGetObjectOccurrencesNb( wordTableKeyword.HeadingIndex, wordTableKeyword.Facto, i );
                    double objectQuantity       = InSituAppli.Scene.HeadingGetObjectQuantity( wordTableKeyword.HeadingIndex, wordTableKeyword.Facto, i );

                    parentArticle = new Article(InSituAppli, objectId);

                    // An article already written as an indirect link under an earlier parent is
                    // not written again as a row of its own.
                    if (_linkedArticlesToAvoid.Contains(parentArticle))
                        continue;

                    if (bIsSupplierOrder)
                    {
                        // The supplier ids are compared without letter case; articles without a
                        // supplier part are dropped.
                        if (!parentArticle.GetBooleanInfo(ObjectInfo.OiArticleHasSupplierpartId)
                            || parentArticle.GetStringInfo(ObjectInfo.OiArticleSupplierpartSupplierId).ToLower() != CallParamData.SupplierId.ToLower())
                            continue;

                        // A table with heading index -1 gets no linked rows. For other headings,
                        // the sub-objects filed under another heading are kept, then narrowed with
                        // a where clause that ORs the catalog-format clause set and the
                        // aggregate-id clause set.
                        if (wordTableKeyword.HeadingIndex != -1)
                        {
                            var indirectLinkedArticlesTmp   = parentArticle.GetSubObjectList( string.Empty );
                            if (indirectLinkedArticlesTmp != null && !indirectLinkedArticlesTmp.IsEmpty())
                            {
                                var excludeFormat = new FilterClauseDict();
                                excludeFormat.ComparisonOperator = "<>";
                                excludeFormat.Add(ObjectInfo.OiArticleHeading, wordTableKeyword.HeadingIndex);

                                var exclusion = indirectLinkedArticlesTmp.Filtered(excludeFormat.ToFilterClause());
                                if (!exclusion.IsEmpty())
                                {
                                    var atLeastOneFormat = new FilterClauseDict
                                                           {
                                                               {ObjectInfo.OiCatalogueStandard, true},
                                                               {ObjectInfo.OiCatalogKitchenclassfull, true},
                                                           };

                                    var processableLink = new FilterClauseDict();
                                    processableLink.ComparisonOperator = "<>";
                                    processableLink.Add(ObjectInfo.OiArticleAggregateId, -1);

                                    var multiFilter     = FilterClauseDict.ToWhereClause(new List<FilterClauseDict> { atLeastOneFormat, processableLink }, "OR");
                                    indirectLinkedArticles = exclusion.Filtered(multiFilter);
                                }
                            }
                        }
                    }

                    // The last object of the heading is a last component, and so is a child object
                    // whose next object has no parent. Either one ends a group, which decides the
                    // bottom border in TableAddRow.
                    bIsLastComponent = (i == (headingObjectCount - 1));
                    if (currentArticle != null && i < (headingObjectCount - 1) && parentArticle.HasParent())    //The current found article is not the last one
                    {
                        var nextArticleId               = InSituAppli.Scene.HeadingGetObjectId(wordTableKeyword.HeadingIndex, wordTableKeyword.Facto, i + 1);
                        var nextArticle                 = new Article(InSituAppli, nextArticleId);

                        if(!nextArticle.HasParent())
                            bIsLastComponent = true;
                    }

                    // A top-level article becomes the group parent passed to TableAddRow for the
                    // children that follow it, until the next top-level article.
                    if (!parentArticle.HasParent())
                    {
                        currentArticle = parentArticle;
                    }

                    bool wasItAdded = TableAddRow(  ref document, 
                                                    wordTableKeyword, 
                                                    wordTableRef, 
                                                    currentArticle, 
                                                    parentArticle, 
                                                    objectQuantity, 
                                                    bIsLastComponent);
                    if (wasItAdded)
                        addedRowCount++;
                    
                    //Insertion des liens indirects aprés le parent
                    if (!indirectLinkedArticles.IsEmpty())
                    {
                        foreach (var indirectLinkedArticle in indirectLinkedArticles)
                        {
                            // Each linked article's quantity is read from its own heading, by
                            // finding the entry with the same object id; a heading with no objects
                            // is skipped.
                            int linkedHeadingObjectCount = InSituAppli.Scene.HeadingGetObjectsNb(indirectLinkedArticle.HeadingRank, wordTableKeyword.Facto);
                            if (linkedHeadingObjectCount <= 0)
                                continue;

                            // A table whose heading index is below 19 does not take links whose
                            // heading rank is above 19.
                            if (wordTableKeyword.HeadingIndex < 19 && indirectLinkedArticle.HeadingRank > 19)
                                continue;

                            for (int j = 0; j < linkedHeadingObjectCount; j++)
                            {
                                int iObjID    = InSituAppli.Scene.HeadingGetObjectId(indirectLinkedArticle.HeadingRank, wordTableKeyword.Facto, j);
                                if (iObjID != indirectLinkedArticle.ObjectId)
                                    continue;

                                objectQuantity = InSituAppli.Scene.HeadingGetObjectQuantity(indirectLinkedArticle.HeadingRank, wordTableKeyword.Facto, j);

                                bool wasLinkAdded = TableAddRow(  ref document, 
                                                                                wordTableKeyword, 
                                                                                wordTableRef, 
                                                                                currentArticle, 
                                                                                indirectLinkedArticle, 
                                                                                objectQuantity, 
                                                                                bIsLastComponent);

                                if (wasLinkAdded)
                                {
                                    // Remembering the link keeps it from getting a row of its own
                                    // when its own heading's table is built later by this engine.
                                    _linkedArticlesToAvoid.Add(indirectLinkedArticle);
                                    addedRowCount++;
                                }
                            }
                        }
                        // The links belong to the current parent only and are cleared before the
                        // next object.
                        indirectLinkedArticles.Clear();
                    }
                }
            }
            if (addedRowCount == 0)
            {
                // Clearing the child entities removes the header and reference rows as well, so an
                // empty table leaves nothing visible.
                wordTableRef.ChildEntities.Clear();
            }

            return addedRowCount > 0;
        }

        /// <summary>
        /// The table must have a header row and a reference row. Row 1 is cloned and added at the
        /// end, filled from the column keywords, and given group borders, and then row 1 is tagged
        /// for deletion. Tables with fewer than two rows get a message box and no row, and false is
        /// returned.
        /// </summary>
        public bool TableAddRow(ref WordDocument document, KeywordTable wordTableKeyword, 
            WTable wordTable, Article currentParent, Article article, double quantityWithFacto, bool bIsLastComponent)
        {
            if (wordTable.Rows.Count == 0)
            {
                MessageBox.Show("No corresponding table found\n\n" + wordTableKeyword.ToString());
                return false;
            }
            else if (wordTable.Rows.Count < 2)
            {
                MessageBox.Show("For any table minimum of 2 rows are needed\nFirst row is Header\nSecond row is reference for content\n\n" + wordTableKeyword.ToString());
                return false;
            }
            
            WTableRow sourceRowToClone   = wordTable.Rows[1];
            WTableRow rowReferenceClone  = sourceRowToClone.Clone();
            // After the first article the reference row carries the removal marker. The clone
            // must not keep it, or CleanUp would delete this row too.
            if (rowReferenceClone.Cells.Count > 0 && rowReferenceClone.Cells[0].Paragraphs.Count > 0 &&
                rowReferenceClone.Cells[0].Paragraphs[0].Text == "XXX Line  XXX")
                rowReferenceClone.Cells[0].Paragraphs[0].Text = string.Empty;
            wordTable.Rows.Add(rowReferenceClone);

            if (article.ObjectId == 7)
                Debug.Console("TableAddRow[" + article.ToString() + "] : " + article.ToDetailedString(), _verbose);
                
            Debug.Console("TableAddRow[" + article.ToString() + "] : " + article.ToDetailedString(), _verbose);
            foreach (KeywordsColumn keywordsColumn in wordTableKeyword)
            {
                // A column index beyond either row's cell count is skipped, so a keyword for a
                // missing column leaves the row untouched.
                if (keywordsColumn.Index >= rowReferenceClone.Cells.Count ||
                    keywordsColumn.Index >= sourceRowToClone.Cells.Count)
                {
                    Debug.bp(_verbose);
                    continue;
                }

                WTableCell cellReferenceClone = rowReferenceClone.Cells[keywordsColumn.Index];
                WTableCell origineCell    = sourceRowToClone.Cells[keywordsColumn.Index];

                // Cell formats are copied from the reference cell onto the clone one by one; the
                // merge states set later for numbering override the copied ones.
                cellReferenceClone.CellFormat.VerticalAlignment        = origineCell.CellFormat.VerticalAlignment;
                cellReferenceClone.CellFormat.VerticalMerge            = origineCell.CellFormat.VerticalMerge;
                cellReferenceClone.CellFormat.HorizontalMerge          = origineCell.CellFormat.HorizontalMerge;
                cellReferenceClone.CellFormat.FitText                  = origineCell.CellFormat.FitText;
                cellReferenceClone.CellFormat.BackColor                = origineCell.CellFormat.BackColor;
                cellReferenceClone.CellFormat.SamePaddingsAsTable      = origineCell.CellFormat.SamePaddingsAsTable;
                cellReferenceClone.CellFormat.TextWrap                 = origineCell.CellFormat.TextWrap;

                
                for (int paragraphIndex = 0; paragraphIndex < keywordsColumn.ParagraphsKeywords.Count; paragraphIndex++)
                {
                    IWParagraph paragraph = null;

                    // Only paragraphs that exist in the reference cell are filled; a column
                    // keyword beyond them just adds an empty paragraph.
                    if(paragraphIndex < origineCell.Paragraphs.Count)
                    {
                        paragraph = cellReferenceClone.Paragraphs[paragraphIndex];
                        
                        string paragraphKeyword = keywordsColumn.ParagraphsKeywords[paragraphIndex].Content;
                        // A top-level article with children starts a vertical merge in the number
                        // cell, and its children continue it, so one number spans the whole group.
                        if (paragraphKeyword.Contains("Objet.Numéro") || paragraphKeyword.Contains("Object.Number"))
                        {
                            //Numero
                            if (!article.HasParent())
                            {
                                if(!article.GetChildren(string.Empty).IsEmpty())
                                    cellReferenceClone.CellFormat.VerticalMerge   = CellMerge.Start;
                            }

                            if (article.HasParent() && currentParent != null && article.Parent.Equals(currentParent))
                            {
                                if(bIsLastComponent)
                                    cellReferenceClone.CellFormat.VerticalMerge   = CellMerge.Continue;
                                else
                                    cellReferenceClone.CellFormat.VerticalMerge   = CellMerge.Continue;
                            }
                        }

                        // The keyword paragraph becomes a removal marker. A picture goes into a
                        // new paragraph only when the article has an external visual id or a
                        // @Vignette script, and it is added with no loop id.
                        if (paragraphKeyword.Contains("Objet.ExportImage") || paragraphKeyword.Contains("Object.ExportImage"))
                        {
                            paragraph.Text = "XXX Paragraph XXX";
                            
                            if (article.GetBooleanInfo(ObjectInfo.OiArticleHasExternalvisualid)
                             || article.Script.ToLower().Contains( "@Vignette".ToLower() ) )
                            {
                                paragraph = cellReferenceClone.AddParagraph();
                                bool bSkipDocument = false;
                                AppendPicture(article.ObjectId, -1, paragraphKeyword, paragraph, ref bSkipDocument);
                            }
                        }
                        else
                        {
                            // The scene answers for this object and keyword using the row's
                            // quantity; a blank answer becomes the paragraph-removal marker, so
                            // the empty paragraph is deleted by the later CleanUp.
                            string value = InSituAppli.Scene.ObjectGetKeywordInfo(  article.ObjectId, 
                                                                                    paragraphKeyword, 
                                                                                    quantityWithFacto);

                            paragraph.Text = string.Empty;
                            if (string.IsNullOrEmpty(value.Trim()))
                            {
                                value = "XXX Paragraph XXX";
                            }

                            paragraph.Text = WindowsNumberFormatInfo(paragraphKeyword, value);
                        }
                    }
                    else
                    {
                        paragraph = cellReferenceClone.AddParagraph();
                    }
                }
            }

            // A group's head row gets a thicker top border and a thinner, lighter bottom border on
            // every cell.
            if (!article.HasParent() )
            {
                if(!article.GetChildren(string.Empty).IsEmpty())
                {
                    foreach (WTableCell cell in rowReferenceClone.Cells)
                    {
                        MakeThick(cell, 2, wordTableKeyword);
                        MakeThin( cell, 3);
                    }
                }
            }

            // A child row gets a thinner top border, and a thinner bottom border too unless it
            // ends the group, so the group reads as one block.
            if (article.HasParent() && currentParent != null && article.Parent.Equals(currentParent))
            {
                foreach (WTableCell cell in rowReferenceClone.Cells)
                {
                    MakeThin(cell, 2);
                    if(!bIsLastComponent)
                        MakeThin(cell, 3);
                }
            }

            // The reference row is tagged only after its content has been cloned; the next call
            // clears the tag on its own clone, and CleanUp later removes the reference row.
            if (sourceRowToClone.Cells.Count > 0 && 
                sourceRowToClone.Cells[0].Paragraphs.Count > 0)
                sourceRowToClone.Cells[0].Paragraphs[0].Text = "XXX Line  XXX"; //Marqueur pour suppression de la ligne de reference du tableau
            return true;
        }

        /// <summary>
        /// Border code 2 means top and 3 means bottom. A top border is multiplied by
        /// DocEngineConst.BorderLineThickerCoeff, or set to 2 when it was zero; it is left
        /// unchanged when the table has the "-remtopsepitem" option.
        /// </summary>
        private void MakeThick(WTableCell cell, int border, KeywordTable wordTableKeyword)
        {
            if (!wordTableKeyword.RemoveTopSeparatorItem && border == 2)
            {
                if (cell.CellFormat.Borders.Top.LineWidth != 0)
                {
                    cell.CellFormat.Borders.Top.LineWidth = cell.CellFormat.Borders.Top.LineWidth * DocEngineConst.BorderLineThickerCoeff;
                }
                else
                {
                    cell.CellFormat.Borders.Top.LineWidth = 2;    
                }                
            }

            if (border == 3)
            {
                if (cell.CellFormat.Borders.Bottom.LineWidth != 0)
                {
                    if (cell.CellFormat.Borders.Top.LineWidth != 0)
                    {
                        cell.CellFormat.Borders.Bottom.LineWidth = cell.CellFormat.Borders.Bottom.LineWidth * DocEngineConst.BorderLineThickerCoeff;
                    }
                    else
                    {
                        cell.CellFormat.Borders.Bottom.LineWidth = 2;
                    }
                }
            }
        }

        /// <summary>
        /// Border code 2 means top and 3 means bottom. A border of zero width is left unchanged;
        /// any other is scaled by DocEngineConst.BorderLineThinnerCoeff and its colour made lighter
        /// by a factor of 1.25.
        /// </summary>
        private void MakeThin(WTableCell cell, int border)
        {
            if (border == 2)
            {
                if (cell.CellFormat.Borders.Top.LineWidth != 0)
                {
                    if (cell.CellFormat.Borders.Top.LineWidth != 0)
                    {
                        cell.CellFormat.Borders.Top.LineWidth *= DocEngineConst.BorderLineThinnerCoeff;
                    }
                    else
                    {
                        cell.CellFormat.Borders.Top.LineWidth = 0.5f;
                    }

                    cell.CellFormat.Borders.Top.Color = AdjustBrightness(cell.CellFormat.Borders.Top.Color, 1.25f);
                }
            }

            if (border == 3)
            {
                if (cell.CellFormat.Borders.Bottom.LineWidth != 0)
                {
                    if (cell.CellFormat.Borders.Top.LineWidth != 0)
                    {
                        cell.CellFormat.Borders.Bottom.LineWidth *= DocEngineConst.BorderLineThinnerCoeff;
                    }
                    else 
                    {
                        cell.CellFormat.Borders.Bottom.LineWidth = 0.5f;
                    }

                    cell.CellFormat.Borders.Bottom.Color = AdjustBrightness(cell.CellFormat.Borders.Bottom.Color, 1.25f);
                }
            }
        }

        /// <summary>
        /// Multiplies each colour channel by factor, caps it at 255 and drops the fraction, keeping
        /// alpha. A colour with a zero blue channel is replaced by gray first, so black becomes
        /// (160, 160, 160) with a factor of 1.25, and (200, 100, 50) becomes (250, 125, 62).
        /// </summary>
        private Color AdjustBrightness(Color c1, float factor)
        {
            if (c1.B == 0)
                c1 = Color.Gray;

            float r     = c1.R * factor > 255 ? 255 : c1.R * factor;
            float g     = c1.G * factor > 255 ? 255 : c1.G * factor;
            float b     = c1.B * factor > 255 ? 255 : c1.B * factor;

            return Color.FromArgb(c1.A, (int)(r), (int)(g), (int)(b));
        }

        private void ThinLine(ref float LineWidth)
        {
            LineWidth = LineWidth * 0.1f;
        }

        /// <summary>
        /// Supprime les lignes contennant le regex passes en parametre.
        /// </summary>
        /// <param name="document">Document courant</param>
        /// <param name="del">String Cible</param>
        public bool CleanUp(ref WordDocument document, Regex del)
        {
            TextSelection[] textSelectionkeywordsfound = document.FindAll(del);

            if (textSelectionkeywordsfound == null || textSelectionkeywordsfound.Length == 0)
                return false;

            for (int i = textSelectionkeywordsfound.Length - 1; i >= 0; i--)
            {
                try
                {
                    var keywordFound    = textSelectionkeywordsfound[i];

                    var key             = keywordFound.SelectedText;
                    var paragraph       = keywordFound.GetAsOneRange().OwnerParagraph;

                    if (paragraph.Owner == null)
                        continue;

                    if (paragraph.Owner.EntityType == EntityType.TableCell)
                    {//Table
                        WTableCell cell = paragraph.Owner as WTableCell;
                        if (cell == null)
                            continue;

                        WTable table     = cell.OwnerRow.Owner as WTable;

                        if (table == null)
                            continue;

                        // The pattern text is compared exactly, including the two spaces in the
                        // line marker, so the markers written elsewhere must keep that exact
                        // spelling.
                        if (del.ToString() == "XXX Paragraph XXX")
                        {//remove paragraph
                            Debug.Console("[Remove cell] " + paragraph.Text, _verbose);
                            RemoveParagraph(paragraph);
                        }
                        else if ( del.ToString() == "XXX Line  XXX" )
                        {//Remove line
                            table.ChildEntities.Remove(cell.OwnerRow);
                            Debug.Console("[Remove row] " + paragraph.Text, _verbose);
                        }
                    }
                    else
                    {
                        Debug.Console("[Remove text] " + key, _verbose);
                        RemoveParagraph(paragraph);
                    }
                }
                catch (Exception e)
                {
                    Debug.Console("keywords[" + i.ToString() + "] : " + e.Message, _verbose);
                }
            }

            return true;
        }

        /// <summary>
        /// Reformate le string.
        /// </summary>
        /// <param name="key">Valeur du mots cles</param>
        /// <param name="value">String a reformater</param>
        /// <returns>String nouvellement formate</returns>
        private string WindowsNumberFormatInfo(string key, string value)
        {
            // Values for keys containing any DocEngineConst.PriceToFind text are parsed with the
            // current culture and written with the "N" pattern of _nfi, so "1234.5" gives
            // "1,234.50" under a culture with those separators. A value that does not parse, an
            // empty one included, becomes 0 and is printed as a formatted zero. Values holding a
            // removal marker are returned unchanged so that CleanUp can still find them.
            if (HasNoRemovalMarker(value) &&
                DocEngineConst.PriceToFind.Any(x => key.Contains(x)))
            {
                double tempValue;
                double.TryParse(value, out tempValue);
                value = tempValue.ToString("N", _nfi);
            }
            return value;
        }

        /// <summary>
        /// Tests if string is not an invalide
        /// </summary>
        /// <param name="testString">String</param>
        /// <returns></returns>
        private bool HasNoRemovalMarker(string testString)
        {
            // True when neither removal marker occurs anywhere in the text.
            return (!testString.Contains("XXX Line  XXX")
                && !testString.Contains("XXX Paragraph XXX"));
        }

        #endregion


    }
}
