/*
 * Integer codes for classifying catalog items: a layer number from Layer, and a subtype number
 * read against the class for that layer. Values are plain constants, not enums, so any int can be
 * compared against them. The numbers are not contiguous: gaps such as 3 and 4 in ModuleSubType are
 * left unassigned.
 */
namespace ALVIMEX.Classification
{
	public class Layer
	{
		public const int Module = 0;

		public const int Structure = 1;

		public const int InternalStorage = 2;

		public const int ExternalStorage = 3;

		public const int Front = 4;

		public const int Accessorie = 5;

		/// <summary>
		/// TechnicalConstraint, Misc and DecorativeObject all share 31, so a test against any one
		/// of them also matches the other two.
		/// </summary>
		public const int TechnicalConstraint = 31;

		public const int Misc = 31;

		public const int DecorativeObject = 31;
	}

	public class ModuleSubType
	{
		public const int Straight = 1;

		public const int Angled = 2;

		public const int ShelfBlock = 5;
	}

	public class StructureSubType
	{
		public const int EndPanel = 1;

		public const int SeparationPanel = 2;

		public const int FixeShelf = 3;

		public const int HighUnit = 5;

		public const int LowUnit = 6;
	}

	public class InternalStorageSubType
	{
		public const int MobileShelf = 1;

		public const int SlidingShelf = 2;

		public const int Drawer = 3;

		public const int ShoesDrawer = 6;

		public const int TrousersDrawer = 7;
	}

	public class ExternalStorageSubType
	{
		public const int Filer = 2;

		public const int LightCabinet = 4;
	}

	public class AccessorieSubType
	{
		public const int Rod = 1;
	}

	public class TechnicalsConstraintsSubType
	{
		public const int TechnicalVacuum = 1;

		public const int Marker = 2;

		public const int RecoveryZone = 3;
	}

	public class HighUnitic
	{
		/// <summary>
		/// System is negative, while Storage takes a positive code.
		/// </summary>
		public const int System = -1;

		public const int Storage = 9;
	}
}
