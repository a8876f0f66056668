/*
 * Two numberings of the main menu entries, each using -1 for UNKNOWN.
 */
namespace ALVIMEX.SDKWrapperConst
{
public enum MainMenuID
{
    UNKNOWN = -1,
    FILE = 0,
    EDITION,
    POSE,
    SELECTION,
    OBJET,
    ZOOM,
    VIEW,
    SCENE,
    OUTLINE,
    /// <summary>
    /// Values 9 and 10 are skipped. FILE through OUTLINE are one lower than in the one-indexed
    /// enum, while CONFIGURATION and HELP are one higher.
    /// </summary>
    CONFIGURATION = 11,
    HELP,
}

public enum MainMenuIDDeprecatedOneIndexed
{
    UNKNOWN = -1,
    FILE = 1,
    EDITION,
    POSE,
    SELECTION,
    OBJET,
    ZOOM,
    VIEW,
    SCENE,
    OUTLINE,
    CONFIGURATION,
    HELP
}
}
