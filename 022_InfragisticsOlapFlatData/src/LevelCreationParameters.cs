/*
 * Options that CubeGenerator passes to each hierarchy's CreateLevels. They set whether an
 * all-members level is generated and which DateTimeLevelCreationFlags apply.
 */
namespace Infragistics.Olap.FlatData
{
using Infragistics.Olap.Core;


public class LevelCreationParameters
{
    #region Members

    private const DateTimeLevelCreationFlags DefaultDateTimeLevelCreationFlags = DateTimeLevelCreationFlags.Year | DateTimeLevelCreationFlags.Month | DateTimeLevelCreationFlags.Date;

    #endregion Members

    #region Constructor

    /// <summary>
    /// Only creatable inside the assembly. The defaults are an all-members level plus the Year,
    /// Month and Date flags, the same set as DefaultDateTimeLevelCreationFlags.
    /// </summary>
    internal LevelCreationParameters()
    {
        this.GenerateAllMembersLevel = true;
        this.DateTimeLevelCreation = DateTimeLevelCreationFlags.Year | DateTimeLevelCreationFlags.Month | DateTimeLevelCreationFlags.Date;
    }

    #endregion Constructor

    #region Properties

    #region Public

    public bool GenerateAllMembersLevel { get; set; }
    public DateTimeLevelCreationFlags DateTimeLevelCreation { get; set; }

    #endregion Public

    #endregion Properties
}
}
