/*
 * Wraps the SDK scene base class with typed accessors over its string-valued scene info,
 * converting text to integers, doubles, booleans, dates and millimetre dimensions. Most reads go
 * through GetStringInfo, and every typed write goes through SetStringInfo; both fall back to an
 * empty or false result when IsUnknown reports true. SetStringInfo switches the scene event mask
 * to none around the write and then puts the previous mask back. The delete methods and
 * GetBndBox2d follow the same save, change and restore pattern for the selection list and the view
 * mode. Static helpers sort view modes into vectorial and bitmap groups.
 */
namespace ALVIMEX.SDKComponent
{
    using System;
    using System.ComponentModel;

    using ALVIMEX.Maths;
    using ALVIMEX.Model;
    using ALVIMEX.SDK;
    using SceneEnum = ALVIMEX.SDK.SceneEnum;

    public class SceneComponent : ALVIMEX.SDK.Scene
    {
        public SceneComponent()
            : base()
        {
        }

        ~SceneComponent()
        {
        }

        #region Static Methods

        public static bool IsVectorial(SceneEnum.ViewMode viewMode)
        {
            return viewMode == SceneEnum.ViewMode.kVectorialMode
                   || viewMode == SceneEnum.ViewMode.kVectorial2DMode
                   || viewMode == SceneEnum.ViewMode.kVectorial2DTopMode
                   || viewMode == SceneEnum.ViewMode.kVectorial2DZOrderMode
                   || viewMode == SceneEnum.ViewMode.kVectorial3DMode;
        }

        public static bool IsBitmap(SceneEnum.ViewMode viewMode)
        {
            return viewMode == SceneEnum.ViewMode.kBitmapMode
                   || viewMode == SceneEnum.ViewMode.kBitmap2DMode
                   || viewMode == SceneEnum.ViewMode.kBitmap3DMode
                   || viewMode == SceneEnum.ViewMode.kBitmapZMode
                   || viewMode == SceneEnum.ViewMode.kBitmapDownsampleMode
                   || viewMode == SceneEnum.ViewMode.kBitmapDownsample3DMode;
        }

        /// <summary>
        /// A mode in neither group returns false.
        /// </summary>
        public static bool IsBitmapOrVectorial(SceneEnum.ViewMode viewMode)
        {
            if (IsBitmap(viewMode))
            {
                return true;
            }

            if (IsVectorial(viewMode))
            {
                return true;
            }

            return false;
        }

        #endregion

        #region Methods

        /// <summary>
        /// Counts seconds from midnight on 1 Jan 1970 in local time, so no UTC offset is applied;
        /// for example, 86400 gives midnight on 2 Jan 1970 local time, and negative values go
        /// earlier.
        /// </summary>
        private DateTime GetDateTimeFromSeconds(long seconds)
        {
            return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Local).AddSeconds(seconds);
        }

        #endregion

        #region Properties

        [Category("SceneInfo")]
        [Description("SaveTime")]
        public DateTime SaveTime
        {
            get
            {
                // When the scene is unknown or the value is empty, the integer is 0, so the
                // property reports the 1970 origin.
                return this.GetDateTimeFromSeconds(
                    this.GetInteger32Info(SceneEnum.SceneInfo.kSceneSaveTime));
            }
            private set { }
        }

        [Category("SceneInfo")]
        [Description("UpdateTime")]
        public DateTime UpdateTime
        {
            get
            {
                return this.GetDateTimeFromSeconds(
                    this.GetInteger32Info(SceneEnum.SceneInfo.kSceneUpdateTime));
            }
            private set { }
        }

        [Category("SceneInfo")]
        [Description("FilePath")]
        public string FilePath
        {
            get
            {
                return this.GetStringInfo(SceneEnum.SceneInfo.kSceneFileName);
            }
            private set { }
        }

        [Browsable(false)]
        public double Millimeter2SceneCoeff
        {
            // This is the reciprocal of Scene2MillimeterCoeff; a coefficient of 0.1 gives 10, and
            // a zero coefficient gives infinity because the division is a double division.
            get
            {
                return 1.0 / Scene2MillimeterCoeff;
            }
            private set { }
        }

        [Category("Units")]
        [Description("Scene2MillimeterCoeff")]
        public double Scene2MillimeterCoeff
        {
            get
            {
                // Uses the scale divided by the number of divisions; for example, a scale of 10
                // over 100 divisions gives 0.1. When both values are missing, each defaults to 1.0
                // and the result is 1.0.
                return Scene2UnitValue / SceneUnitDivisionsNb;
            }
            private set { }
        }

        [Category("Units")]
        [Description("SceneUnitDivisionsNb")]
        public double SceneUnitDivisionsNb
        {
            get
            {
                string info = this.SceneGetInfo(SceneEnum.SceneInfo.kSceneUnitDivisionsNb);

                if (string.IsNullOrEmpty(info))
                {
                    return 1.0;
                }

                return System.Convert.ToDouble(info);
            }
            private set { }
        }

        [Category("Units")]
        [Description("Scene2UnitValue")]
        public double Scene2UnitValue
        {
            get
            {
                string info = this.SceneGetInfo(SceneEnum.SceneInfo.kSceneScale2Unit);

                if (string.IsNullOrEmpty(info))
                {
                    return 1.0;
                }

                return System.Convert.ToDouble(info);
            }
            private set { }
        }

        [Category("Info")]
        [Description("Dimension")]
        public Vec2d ToUpperLeft
        {
            get
            {
                Vec2d scene_dimension = this.Dimension;
                // Halves the dimension and negates the x part; a 200 by 100 dimension gives (-100,
                // 50).
                return new Vec2d(-0.5 * scene_dimension.x, 0.5 * scene_dimension.y);
            }
            private set { }
        }

        [Category("Info")]
        [Description("Dimension")]
        public Vec2d Dimension
        {
            get
            {
                // The internal integer width and height are converted using Scene2MillimeterCoeff,
                // so the result depends on the scale and division values read at the time of the
                // call.
                return ALVIMEX.Maths.Convert.ToVec2f(this.GetInternalDimension(), this.Scene2MillimeterCoeff);
            }
            private set { }
        }

        [Category("Info")]
        [Description("Modified")]
        public bool Modified
        {
            get
            {
                // An unknown scene and an empty value both read as false, so the two cases cannot
                // be told apart from this property.
                return this.GetBooleanInfo(SceneEnum.SceneInfo.kSceneModifyFlag);
            }
            private set { }
        }

        [Category("Info")]
        [Description("LanguageCode")]
        public string LanguageCode
        {
            get
            {
                return this.SceneGetInfo(SceneEnum.SceneInfo.kSceneOriginalLanguageCode);
            }
            private set { }
        }

        private Vec2i GetInternalDimension()
        {
            // Each axis is 0 when the scene is unknown or the value is empty.
            Vec2i dimension = new Vec2i();

            dimension.xi = this.GetInteger32Info(SceneEnum.SceneInfo.kSceneInternalWidth);
            dimension.yi = this.GetInteger32Info(SceneEnum.SceneInfo.kSceneInternalHeight);

            return dimension;
        }

        private void SetInternalDimension(Vec2i internalDimension)
        {
            // Each axis goes through a separate SetStringInfo call, so events are suppressed
            // twice. The boolean results are discarded.
            this.SetInteger32Info(SceneEnum.SceneInfo.kSceneInternalWidth, internalDimension.xi);
            this.SetInteger32Info(SceneEnum.SceneInfo.kSceneInternalHeight, internalDimension.yi);
        }

        #endregion

        #region Methods

        public bool DeselectAll()
        {
            // Passing an empty list clears the selection; the result is whatever SelectionSetList
            // returns.
            return this.SelectionSetList(string.Empty);
        }

        public void SetReferenceFromObject(Article article, bool bUseArticleZ = false)
        {
            // On an unknown scene the reference is left as it is.
            if (this.IsUnknown())
            {
                return;
            }

            if (article != null)
            {
                this.SceneSetReferenceFromObject(article.ObjectId, bUseArticleZ);
            }
            else
            {
                // A null article resets the reference instead of being rejected.
                this.ResetSceneReference();
            }
        }

        public void ResetSceneReference()
        {
            // Passes zero for all four reference arguments.
            this.SceneSetReference(0, 0, 0, 0.0);
        }

        public bool DeleteArticleList(Articles article_list)
        {
            // An empty list returns false without touching the selection, while a null list throws
            // NullReferenceException.
            if (article_list.Count == 0)
            {
                return false;
            }

            // The selection is saved here, and DeleteFromIdList saves and restores it again, so
            // the caller's selection is put back twice.
            string ids_backup = this.SelectionGetList();
            this.DeselectAll();
            bool bRes = this.DeleteFromIdList(article_list.ToIds());
            this.SelectionSetList(ids_backup);

            return bRes;
        }

        /// <summary>
        /// EditDelete acts on the current selection, so the ids are made the selection first. If
        /// SelectionSetList rejects them, nothing is deleted, yet true is still returned.
        /// </summary>
        public bool DeleteFromIdList(string ids)
        {
            string backup = this.SelectionGetList();
            this.DeselectAll();

            if (this.SelectionSetList(ids))
            {
                this.EditDelete();
            }

            // Puts back the selection that was in force before the call, whether or not the delete
            // ran.
            this.SelectionSetList(backup);

            return true;
        }

        public bool GetBndBox2d(
            SceneEnum.ViewMode viewMode,
            ref double xmin,
            ref double ymin,
            ref double xmax,
            ref double ymax)
        {
            if (this.IsUnknown())
            {
                return false;
            }

            // The current view mode is read and the requested one is set for the bounds. The
            // current mode is written back afterwards.
            SceneEnum.ViewMode current_viewMode = this.ViewGetMode();
            this.ViewSetMode(viewMode);

            string info = this.ViewGet2DBounds();

            // ViewGet2DBounds is read as four comma-separated numbers in the order xmin, ymin,
            // xmax, ymax, for example "0,0,210,297".
            string[] bnd_box = info.Split(',');

            // On any other field count the ref arguments are left unchanged and false is returned.
            if (bnd_box.Length != 4)
            {
                this.ViewSetMode(current_viewMode);
                return false;
            }

            xmin = System.Convert.ToDouble(bnd_box[0]);
            ymin = System.Convert.ToDouble(bnd_box[1]);
            xmax = System.Convert.ToDouble(bnd_box[2]);
            ymax = System.Convert.ToDouble(bnd_box[3]);

            this.ViewSetMode(current_viewMode);

            return true;
        }

        #region GetSet

        /// <summary>
        /// Returns -1.0 as a sentinel when the scene is unknown or the value is empty. Otherwise
        /// the value is scaled and rounded to one decimal; for example, "1234" with a coefficient
        /// of 0.1 gives 123.4.
        /// </summary>
        public double GetDimension(SceneEnum.SceneInfo objectInfoId, double unitCoeff)
        {
            if (this.IsUnknown())
            {
                return -1.0;
            }

            string info = this.GetStringInfo(objectInfoId);

            if (string.IsNullOrEmpty(info))
            {
                return -1.0;
            }

            return (Math.Round(System.Convert.ToDouble(info) * unitCoeff, 1));
        }

        public bool SetDimension(SceneEnum.SceneInfo objectInfoId, double info, double unitCoeff)
        {
            if (this.IsUnknown())
            {
                return false;
            }

            // Convert.ToInt32 rounds halves to the even number, so 12.5 gives 12 and 13.5 gives
            // 14. Values outside the Int32 range throw OverflowException.
            int infoValue = System.Convert.ToInt32(info * unitCoeff);

            return this.SetStringInfo(objectInfoId, infoValue.ToString());
        }

        public bool GetBooleanInfo(SceneEnum.SceneInfo objinfo_id)
        {
            if (this.IsUnknown())
            {
                return false;
            }

            string info = this.GetStringInfo(objinfo_id);

            if (string.IsNullOrEmpty(info))
            {
                return false;
            }

            // An unknown scene and an empty value both give false before any parsing happens.
            return ALVIMEX.StringTools.Convert.ToBoolean(info);
        }

        public int GetInteger32Info(SceneEnum.SceneInfo objinfo_id)
        {
            if (this.IsUnknown())
            {
                return 0;
            }

            string info = this.GetStringInfo(objinfo_id);

            if (string.IsNullOrEmpty(info))
            {
                return 0;
            }

            // Returns 0 for an unknown scene or empty text. Non-integer text throws
            // FormatException, and a value outside the Int32 range throws OverflowException.
            return System.Convert.ToInt32(info);
        }

        public double GetDoubleinfo(SceneEnum.SceneInfo objinfo_id)
        {
            if (this.IsUnknown())
            {
                return 0.0;
            }

            string info = this.GetStringInfo(objinfo_id);

            if (string.IsNullOrEmpty(info))
            {
                return 0.0;
            }

            return System.Convert.ToDouble(info);
        }

        public bool SetDoubleInfo(SceneEnum.SceneInfo info_type, double value)
        {
            if (this.IsUnknown())
            {
                return false;
            }

            return this.SetStringInfo(info_type, value.ToString());
        }

        public bool SetInteger32Info(SceneEnum.SceneInfo info_type, int value)
        {
            if (this.IsUnknown())
            {
                return false;
            }

            return this.SetStringInfo(info_type, value.ToString());
        }

        public SceneEnum.ObjectEventMask StopEventPropagate()
        {
            // SetStringInfo passes this return value to RestoreEventPropagate, so it is used as
            // the mask that was in force before the change.
            return this.SceneSetEventMask(SceneEnum.ObjectEventMask.kObjectEventMaskNone);
        }

        public SceneEnum.ObjectEventMask RestoreEventPropagate(SceneEnum.ObjectEventMask event_mask)
        {
            return this.SceneSetEventMask(event_mask);
        }

        public bool SetStringInfo(SceneEnum.SceneInfo info_type, string info)
        {
            if (this.IsUnknown())
            {
                return false;
            }

            // Event propagation is stopped so that writing scene info does not raise object
            // events. The saved mask is restored even when the write fails.
            SceneEnum.ObjectEventMask event_mask = this.StopEventPropagate();
            // SceneSetInfo takes the value first and the info key second, which is the reverse of
            // this method's parameters.
            bool bRes = this.SceneSetInfo(info, info_type);
            this.RestoreEventPropagate(event_mask);

            return bRes;
        }

        public string GetStringInfo(SceneEnum.SceneInfo objinfo_id)
        {
            if (this.IsUnknown())
            {
                return string.Empty;
            }

            return this.SceneGetInfo(objinfo_id);
        }

        /// <summary>
        /// Behaves the same as GetStringInfo; the two names differ only in the case of "info".
        /// </summary>
        public string GetStringinfo(SceneEnum.SceneInfo objinfo_id)
        {
            if (this.IsUnknown())
            {
                return string.Empty;
            }

            return this.SceneGetInfo(objinfo_id);
        }
        #endregion

        #endregion
    }
}
