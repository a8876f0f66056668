using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using ALVIMEX.SDK;
using ALVIMEX.SDKComponent;

namespace ALVIMEX.Plugin.Word
{
    public class DocEngineDico
    {
        private String _savedAppliLanguage = String.Empty;
        private List<String> _doc2DicoEntries;
        private Appli _wordAppli;
        private Dictionary<String, String> _ident2KeylanguageInSituDictionnary;

        public DocEngineDico()
        {
            _wordAppli = new Appli();
        }

        public void InitMembers(AppliComponent insitu)
        {
            _doc2DicoEntries = new List<String>();
            _ident2KeylanguageInSituDictionnary = new Dictionary<String, String>();

            // The language is captured only the first time, so a later call keeps the language
            // saved before any push.
            if (String.IsNullOrEmpty(_savedAppliLanguage))
            {
                _savedAppliLanguage = insitu.GetLanguage();
            }
        }

        public void InitCallParamData(Int32 lCallParamBlock)
        {
        }

        #region Properties

        public Appli WordAppli
        {
            get { return _wordAppli; }
        }

        public String SavedAppliLanguage
        {
            get { return _savedAppliLanguage; }
            set { _savedAppliLanguage = value; }
        }

        public List<String> Doc2DicoEntries
        {
            get { return _doc2DicoEntries; }
            set { _doc2DicoEntries = value; }
        }
        #endregion

        #region Dico Functions
        public Boolean LoadWordDico(String dicoPath)
        {
            // When the file is missing, a new dictionary with an "Ident" key column is created in
            // memory; it is written to the path only by a later save.
            if (!File.Exists(dicoPath))
            {
                if (!WordAppli.Dico.FileNew("Ident"))
                {
                    return false;
                }
            }
            else
            {
                if (!WordAppli.Dico.FileLoad(dicoPath))
                {
                    return false;
                }
            }
            return true;
        }

        public void PushLanguage(Appli insitu, String refLanguage)
        {
            // The language is switched only when it differs from the saved one, and the two
            // applications are switched together.
            if (refLanguage != SavedAppliLanguage)
            {
                insitu.SetLanguage(refLanguage);
                WordAppli.SetLanguage(refLanguage);
            }
        }

        public void PopLanguage(Appli insitu, String appliLanguage)
        {
            // This only restores the component set in the push; the Word dictionary keeps the
            // reference language.
            if (appliLanguage != SavedAppliLanguage)
            {
                insitu.SetLanguage(SavedAppliLanguage);
            }
        }
        #endregion

        #region DLNDATA Translation
        private Dictionary<String, String> Ident2KeylanguageInSituDictionnary
        {
            get { return _ident2KeylanguageInSituDictionnary; }
        }
        #endregion

        #region Functions
        public Boolean UpdateDico(AppliComponent insitu, String dicoPath, String refLanguage)
        {
            // No entry to add in the doc
            if (Doc2DicoEntries.Count == 0)
            {
                return false;
            }

            String dialogText = "Nouveaux textes trouvés dans les documents Word.\\nSouhaitez-vous les ajouter dans le dictionnaire pour une traduction automatisée des documents ?";
            String dialogTitle = "Mise à jour du dictionnaire";

            String translatedDialogText = TranslateWithInSituDico(insitu, dialogText, SavedAppliLanguage);
            String translatedDialogTitle = TranslateWithInSituDico(insitu, dialogTitle, SavedAppliLanguage);
            translatedDialogTitle = String.Format("{0} {1}", translatedDialogTitle, dicoPath);

            // The count of new entries is put before the message, and the dictionary path is
            // appended to the title.
            translatedDialogText = String.Format("{0} {1}", Doc2DicoEntries.Count, translatedDialogText);
            // Both No and Cancel leave the dictionary unchanged and unsaved.
            if (MessageBox.Show(translatedDialogText, translatedDialogTitle, MessageBoxButtons.YesNoCancel) != DialogResult.Yes)
            {
                return false;
            }

            // Update the just opened or created dictionary
            foreach (String entry in Doc2DicoEntries)
            {
                // Insert a new line for the "Ident" column in the dictionnary
                // and sets the same value in the other column (English)
                if (WordAppli.Dico.InsertLine(entry, entry))
                {
                    // Insert for all available languages
                    foreach (String language in DocEngineConst.InSituLanguages)
                    {
                        String translatedText = TranslateWithInSituDico(insitu, entry, language);

                        // Sets the string only if has been translated or if the current language is the application language
                        // We have already set the English value in the Ident/English columns of the new entry
                        if ((translatedText != entry) || (language == refLanguage))
                        {
                            WordAppli.Dico.SetStringFromKey(entry, language, translatedText);
                        }
                    }
                }
            }

            // The save happens only after the user confirms, so the result reports the save
            // itself.
            return WordAppli.Dico.FileSave(dicoPath);
        }

        public String TranslateWithInSituDico(AppliComponent insitu, String text, String language)
        {
            String appliLanguage = insitu.GetLanguage();

            insitu.SetLanguage(language);
            // Ampersands are stripped so mnemonic markers from the application's translation table
            // do not end up in the document text or the dictionary.
            String translatedText = insitu.GetTranslatedText(text).Replace("&", String.Empty);

            // The application language is restored after each lookup, so this method leaves the
            // language as it found it, even when called once per supported language.
            insitu.SetLanguage(appliLanguage);
            return translatedText;
        }

        // Translate the text in the current language.
        // Search for the text in the Word dico and set the text found in current language if present.
        // Otherwise add it to the list of new entries to add to the dictionnary.
        public String TranslateFromWordDico(AppliComponent insitu, String stringId)
        {
            String currentLanguage = insitu.SceneComponent.LanguageCode;
            String keyLanguage = WordAppli.Dico.GetKeyLanguageCode();

            // First retrieve the string id in the Word dict
            if (WordAppli.Dico.StringExists("Ident", stringId))
            {
                return WordAppli.Dico.GetStringFromKey(stringId, currentLanguage);
            }
            // Then, if the string exists in the context of the scene language as identifier
            // there is also known association in the Word DICO between this string and the translating string
            // retrieve in the Word dico the string id of the scene string identifier
            else if (Ident2KeylanguageInSituDictionnary.ContainsKey(stringId))
            {
                String inSituKey;
                // The key is known to exist, so the lookup always succeeds here.
                Ident2KeylanguageInSituDictionnary.TryGetValue(stringId, out inSituKey);
                return insitu.Dico.GetStringFromKey(inSituKey, currentLanguage);
            }
            else
            {
                // if the string has not been found, add it to the list of new entries
                if (!Doc2DicoEntries.Contains(stringId))
                {
                    Doc2DicoEntries.Add(stringId);
                }
                // An unknown text is returned unchanged, so the document keeps its original
                // wording.
                return stringId;
            }
        }
        #endregion
    }
}
