internal static class ThisAssemblyInfo {
	public static readonly string AssemblyVersion = "1.91.2024.0321";
	public static readonly string AssemblyFileVersion = "1.91.2024.0321";
}
