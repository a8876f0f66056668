/*
 * Parses the parameter list of an export-image or export-view keyword into the settings for one
 * picture. The constructor resets every field and picks the keyword found with
 * ExportImageOrExportView. It then gets the name/value pairs between the parentheses from
 * Helper.ExtractFormatedParameters and fills in size, scale, view mode, loop and filter. The size
 * unit decides the output kind: millimetres give a vectorial .emf and pixels a bitmap .png.
 * ImageFilePath, XRes, YRes and FileExtension all read that same flag.
 */
using System;
using System.Linq;
using ALVIMEX.SDK;
using ALVIMEX.StringTools;

// Do not compare against an explicit True or False, and do not compare against a Boolean constant.
#pragma warning disable CSE0004

namespace ALVIMEX.Plugin.Word
{
	public class ExportViewOptions
	{
		public const string ExportViewParameterPixel = "px";
		public const string ExportViewParameterPixel2 = "pix";
		public const string ExportViewParameterMillimeter = "mm";
		public const string ExportViewParameterWidth = "Width";
		public const string ExportViewParameterHeight = "Height";
		public const string ExportViewParameterViewMode = "ViewMode";
		public const string ExportViewParameterScale = "Scale";
		public const string ExportViewParameterLoopOn = "LoopOn";
		public const string ExportViewParameterFilter = "Filter";

		/// <summary>
		/// Stays false when no keyword is found, when extraction returns null, or when a given
		/// width or height has an unknown unit or a number that does not parse.
		/// </summary>
		public bool IsValid = false;
		/// <summary>
		/// Width and Height are in pixels when IsBitmapOrVectorial is true and in millimetres when
		/// it is false. A value of 0 means the size was not given.
		/// </summary>
		public double Width = 0.0;
		public double Height = 0.0;
		public SceneEnum.ViewMode ViewMode = SceneEnum.ViewMode.OGLReal;
		/// <summary>
		/// Set from a ratio such as Scale=1/50, which gives 0.02. It stays 1 when the parameter is
		/// absent or unreadable.
		/// </summary>
		public double Scale = 1;
		public double ScaleFactorInverted = 1;
		public string LoopOn = string.Empty;
		public string Filter = string.Empty;
		public string ImageFilePathBitmap = null;
		public string ImageFilePathMetafile = null;
		/// <summary>
		/// Set by Scale=AUTO in any letter case. A numeric ratio sets it back to false.
		/// </summary>
		public bool FitToKnownScale = false;
		public bool _isBitmapOrVectorial = false;
		/// <summary>
		/// Called first by the constructor, so any early return leaves these defaults. The image
		/// file paths are not reset here.
		/// </summary>
		void InitMembers()
		{
			_isBitmapOrVectorial = false;

			IsValid = false;
			Width = 0.0;
			Height = 0.0;
			ViewMode = SceneEnum.ViewMode.OGLReal;
			Scale = 1;
			ScaleFactorInverted = 1;
			LoopOn = string.Empty;
			Filter = string.Empty;

			FitToKnownScale = false;
		}
		/// <summary>
		/// Returns whichever of the two paths matches the current output kind. Either path may
		/// still be null.
		/// </summary>
		public string ImageFilePath
		{
			get
			{
				if (IsBitmapOrVectorial)
					return ImageFilePathBitmap;
				else
					return ImageFilePathMetafile;
			}
		}
		public bool IsBitmapOrVectorial
		{
			get
			{
				return _isBitmapOrVectorial;
			}
			set
			{
				_isBitmapOrVectorial = value;
			}
		}
		/// <summary>
		/// False when either dimension is missing, for example Width=800px with no Height.
		/// </summary>
		public bool CanScale()
		{
			return Width > 0.0 && Height > 0.0;
		}
		/// <summary>
		/// A pixel resolution is only taken from Width and Height for bitmap output. Vectorial
		/// output returns fixed values instead.
		/// </summary>
		public int XRes
		{
			get
			{
				if (IsBitmapOrVectorial)
					return Convert.ToInt32(Width);
				else
					return -1;
			}
		}
		public int YRes
		{
			get
			{
				if (IsBitmapOrVectorial)
					return Convert.ToInt32(Height);
				else
					return 2;
			}
		}
		public string FileExtension
		{
			get
			{
				if (IsBitmapOrVectorial)
					return ".png";
				else
					return ".emf";
			}
		}
		bool ExtractImageVectorialSize(string input, ref double member)
		{
			if (input.Contains(ExportViewParameterMillimeter))
			{
				input = input.Replace(ExportViewParameterMillimeter, string.Empty);
				try
				{
					member = Convert.ToDouble(input);
					IsBitmapOrVectorial = false;
					return true;
				}
				catch (Exception)
				{
					return false;
				}
			}

			return false;
		}
		/// <summary>
		/// px is removed before pix. Because pix does not contain px, 800pix survives the first
		/// Replace and becomes 800 on the second. Convert.ToInt32 rejects fractions such as
		/// 800.5px, which returns false.
		/// </summary>
		bool ExtractImagePixelSize(string input, ref double member)
		{
			if (input.Contains(ExportViewParameterPixel) || 
			    input.Contains(ExportViewParameterPixel2))
			{
				input = input.Replace(ExportViewParameterPixel, string.Empty);
				input = input.Replace(ExportViewParameterPixel2, string.Empty);
				
				try
				{
					member = Convert.ToInt32(input);
					IsBitmapOrVectorial = true;
					return true;
				}
				catch (Exception)
				{
					return false;
				}
			}
			
			return false;
		}

		public ExportViewOptions (string input)
		{
			// Cancel any property value
			InitMembers ();

			string exportKeyword = ExportViewOptions.ExportImageOrExportView (input);
			if (string.IsNullOrEmpty (exportKeyword))
				return;

			var dictionary = Helper.ExtractFormatedParameters (input, exportKeyword, "(", ")");
			if (dictionary == null)
				return;

			// Unknown extent unit format (mm, px, pix). No export can be done
			if (dictionary.ContainsKey (ExportViewParameterWidth))
				if (!ExtractImageVectorialSize (dictionary [ExportViewParameterWidth], ref Width))
					if (!ExtractImagePixelSize (dictionary [ExportViewParameterWidth], ref Width))
						return;
			
			// Height uses the same millimetre-then-pixel order as width. Each successful parse
			// sets IsBitmapOrVectorial, so the height unit overrides the width unit: Width=100mm
			// with Height=600px ends as a bitmap.
			if (dictionary.ContainsKey (ExportViewParameterHeight))
				if (!ExtractImageVectorialSize (dictionary [ExportViewParameterHeight], ref Height))
					if (!ExtractImagePixelSize (dictionary [ExportViewParameterHeight], ref Height))
						return;
			
			// At this point we can update our object
			IsValid = true;

			if (dictionary.ContainsKey(ExportViewParameterScale))
			{
				var s = dictionary[ExportViewParameterScale];
				// A ratio needs exactly two parts and a non-zero denominator. Inputs such as 1/0
				// or 1/2/3 keep the previous scale.
				if (s.Contains('/'))
				{
					var values = s.Split('/');
					// A part that is not a number keeps the default scale.
					try
					{
						if (values.Length == 2 && Convert.ToDouble(values[1]) != 0)
						{
							FitToKnownScale = false;
							Scale = Convert.ToDouble(values[0]) / Convert.ToDouble(values[1]);
						}
					}
					catch (Exception)
					{
					}
				}
				else
				{
					if (s.ToUpper() == "AUTO")
						FitToKnownScale = true;
				}
			}

			// For the remaining parameter, we do it smart
			// ("Parameter = 0") is handled same way ("Parameter" handled only)

			if (dictionary.ContainsKey (ExportViewParameterViewMode))
			{
				var viewModeStrValue = dictionary [ExportViewParameterViewMode];
				// A numeric value is cast directly to the enum when it is non-negative. Any other
				// text restarts from OGLReal and is then matched case-insensitively against the
				// names below, so an unknown name yields OGLReal.
				if (viewModeStrValue.IsNumber ())
				{
					try
					{
						if (Convert.ToInt32(viewModeStrValue) >= 0)
							ViewMode = (SceneEnum.ViewMode)Convert.ToInt32 (dictionary [ExportViewParameterViewMode]);
					}  
					catch (Exception)
					{
					}
				}
				else
				{
					// Set Default Mode
					ViewMode = SceneEnum.ViewMode.OGLReal;

					// Support any "case" variation
					if (viewModeStrValue.ToUpper () == "TOP") ViewMode = SceneEnum.ViewMode.PlanTop;
					if (viewModeStrValue.ToUpper () == "VECTELEVATION") ViewMode = SceneEnum.ViewMode.VectorialElevation;
					if (viewModeStrValue.ToUpper () == "VECTREALELEVATION") ViewMode = SceneEnum.ViewMode.VectorialRealElevation;
					if (viewModeStrValue.ToUpper () == "VECTWIRE") ViewMode = SceneEnum.ViewMode.VectorialWire;
					if (viewModeStrValue.ToUpper () == "VECTREAL") ViewMode = SceneEnum.ViewMode.VectorialReal;
					if (viewModeStrValue.ToUpper () == "FINALPHOTO") ViewMode = SceneEnum.ViewMode.FinalPhoto;
					if (viewModeStrValue.ToUpper () == "OGLREAL") ViewMode = SceneEnum.ViewMode.OGLReal;
					if (viewModeStrValue.ToUpper () == "OGLPHOTO") ViewMode = SceneEnum.ViewMode.OGLPhoto;
					if (viewModeStrValue.ToUpper () == "OGLPHOTOVR") ViewMode = SceneEnum.ViewMode.OGLPhotoVR;
					if (viewModeStrValue.ToUpper () == "OGLHIDDENFACES") ViewMode = SceneEnum.ViewMode.OGLHiddenFaces;
					if (viewModeStrValue.ToUpper () == "OGLWIRE") ViewMode = SceneEnum.ViewMode.OGLWire;
				}
			}

			if (dictionary.ContainsKey (ExportViewParameterLoopOn))
				LoopOn = dictionary [ExportViewParameterLoopOn];

			if (dictionary.ContainsKey (ExportViewParameterFilter))
				Filter = dictionary [ExportViewParameterFilter];
			
		}
		/// <summary>
		/// Checks French before English and image before view, returning the first literal found.
		/// The result is the prefix used for parameter extraction. An empty result makes the
		/// constructor stop with IsValid false.
		/// </summary>
		public static string ExportImageOrExportView(string keyword)
		{
			if (keyword.Contains ("Objet.ExportImage"))
				return "Objet.ExportImage";
			if (keyword.Contains ("Object.ExportImage"))
				return "Object.ExportImage";

			if (keyword.Contains ("Scène.ExportVue"))
				return "Scène.ExportVue";
			if (keyword.Contains ("Scene.ExportView"))
				return "Scene.ExportView";

			return string.Empty;
		}
	}
}
#pragma warning restore CSE0004
