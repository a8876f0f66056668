/*
 * Windows GDI mapping modes, numbered 1 through 8 in order.
 */
using ALVIMEX.SDKWrapperConst;

namespace ALVIMEX.Plugin.Word
{
	public enum MapMode
	{
		MM_TEXT = 1,
		MM_LOMETRIC,
		MM_HIMETRIC,
		MM_LOENGLISH,
		MM_HIENGLISH,
		MM_TWIPS,
		MM_ISOTROPIC,
		MM_ANISOTROPIC
	}
}
