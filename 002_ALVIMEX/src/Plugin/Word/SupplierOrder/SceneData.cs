/*
 * Saves the scene's view mode, observer angles and position, draw settings, scene info strings,
 * selection list and active object into public fields with Push, and writes them back with Pop.
 * Pop writes whatever the fields hold, so Push must run first on the same instance or defaults are
 * applied. A second class holds shared constants: column labels, image export settings, wall
 * spacing limits, view file name parts and the log file name.
 */
#region Namespace

using System.Data.SqlClient;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Windows.Forms;

using ALVIMEX.SDK;
using ALVIMEX.SDK.SceneEnum;

#endregion

namespace ALVIMEX.Plugin.Word.SupplierOrder
{
    #region Classe SceneData

    /// <summary>
    /// Holds one snapshot of scene state; the fields are filled by Push and read by Pop.
    /// </summary>
    internal class SceneData
    {
        #region Data

        /// <summary>
        /// View mode as read by Push; Pop sets it back after the draw values.
        /// </summary>
        public ViewMode iViewBefModif;
        public string sDrawValue1;
        public string sDrawValue2;

        /// <summary>
        /// Observer horizontal and vertical angles and X, Y, Z position, stored as integers exactly
        /// as the scene returns them.
        /// </summary>
        public int iViewObsHA;
        public int iViewObsVA;
        public int iViewObsX;
        public int iViewObsY;
        public int iViewObsZ;

        /// <summary>
        /// Selection list as a single string, passed back to SelectionSetList unchanged.
        /// </summary>
        public string sSelectObjList;
        public int iActiveObj;

        /// <summary>
        /// Holds the MEETINGSESSIONRIGHT scene info, not a mark value of its own.
        /// </summary>
        public string sMark;
        public string sDrawOLT2D;
        public string sDrawOLTEL;
        public string sDrawOLT3D;
        #endregion

        #region Méthodes

        #region Public Methods

        //********************************
        //* Method: Push
        //********************************
        public void Push(Appli appli)
        {
            // Each call overwrites every field, so only the latest snapshot survives; nested Push
            // calls on one instance are not stacked.
            this.iViewBefModif = appli.Scene.ViewGetMode();
            this.sDrawValue1 = appli.Scene.SceneGetInfo(SceneInfo.DRAWVALUE1);
            this.sDrawValue2 = appli.Scene.SceneGetInfo(SceneInfo.DRAWVALUE2);

            this.iViewObsHA = appli.Scene.ViewGetObserverHAngle();
            this.iViewObsVA = appli.Scene.ViewGetObserverVAngle();
            this.iViewObsX = appli.Scene.ViewGetObserverX();
            this.iViewObsY = appli.Scene.ViewGetObserverY();
            this.iViewObsZ = appli.Scene.ViewGetObserverZ();

            this.sSelectObjList = appli.Scene.SelectionGetList();
            this.iActiveObj = appli.Scene.SceneGetActiveObjectId();

            this.sMark = appli.Scene.SceneGetInfo(SceneInfo.MEETINGSESSIONRIGHT);
            this.sDrawOLT2D = appli.Scene.SceneGetInfo(SceneInfo.DRAWOLT2D);
            this.sDrawOLTEL = appli.Scene.SceneGetInfo(SceneInfo.DRAWOLTEL);
            this.sDrawOLT3D = appli.Scene.SceneGetInfo(SceneInfo.DRAWOLT3D);
        }

        //*******************
        //* Method: Pop
        //*******************
        public void Pop(Appli appli)
        {            
            // Restores in a different order from Push: observer first, then draw values, view mode
            // and scene info, and the selection last.
            appli.Scene.ViewSetObserverHAngle(this.iViewObsHA);
            appli.Scene.ViewSetObserverVAngle(this.iViewObsVA);
            appli.Scene.ViewSetObserverX(this.iViewObsX);
            appli.Scene.ViewSetObserverY(this.iViewObsY);
            appli.Scene.ViewSetObserverZ(this.iViewObsZ);

            appli.Scene.SceneSetInfo(this.sDrawValue1, SceneInfo.DRAWVALUE1);
            appli.Scene.SceneSetInfo(this.sDrawValue2, SceneInfo.DRAWVALUE2);
            appli.Scene.ViewSetMode(this.iViewBefModif);            
            appli.Scene.SceneSetInfo(this.sMark, SceneInfo.MEETINGSESSIONRIGHT);
            appli.Scene.SceneSetInfo(this.sDrawOLT2D, SceneInfo.DRAWOLT2D);
            appli.Scene.SceneSetInfo(this.sDrawOLTEL, SceneInfo.DRAWOLTEL);
            appli.Scene.SceneSetInfo(this.sDrawOLT3D, SceneInfo.DRAWOLT3D);

            // The selection list is restored before the active object is selected.
            appli.Scene.SelectionSetList(this.sSelectObjList);
            appli.Scene.ObjectSelect(this.iActiveObj, false);
        }

        #endregion

        #endregion
    }

    #endregion

    #region Class Const

    // Global constants
    class Const
    {
        public const string NameRef = "Réf.";
        public const string CodeRef = "Ref";

        public const string NameEdi = "Abr.";
        public const string AllCodeEdi = "Edi";
        public const string SymRef = "Sym";

        /// <summary>
        /// Comma-separated red, green and blue values.
        /// </summary>
        public const string BackgroundColor = "255,255,255"; // White
        public const bool Transparent = true;
        /// <summary>
        /// Maximum on the usual 0 to 100 JPEG quality scale.
        /// </summary>
        public const int JPEGQuality = 100;
        public const int AntiAliasing2D = 1;
        public const int AntiAliasing3D = 2;

        /// <summary>
        /// Wall and elevation thresholds, as plain numbers with no unit given here.
        /// </summary>
        public const int MinGapBetweenWallAndObject = 20;
        public const double MinWallWidthForElevation = 500;
        /// <summary>
        /// Short name parts for the plan, elevation, perspective and Wtop view files.
        /// </summary>
        public const string FileViewPlan = "Plan";
        public const string FileViewElev = "Elev";
        public const string FileViewPers = "Pers";
        public const string FileViewWtop = "Wtop";

        public const string LogFileName = "EVD.log";
    }

    #endregion
}
