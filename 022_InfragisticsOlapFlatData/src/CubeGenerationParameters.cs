/*
 * Holds the settings CubeGenerator reads when it builds a cube. These are how hierarchies are
 * grouped into dimensions (AllInOne unless changed), the level creation options, an optional typed
 * list that supplies the properties, and a default dimension name.
 */
namespace Infragistics.Olap.FlatData
{
using System.ComponentModel;

public class CubeGenerationParameters
{
    #region Constructor

    public CubeGenerationParameters()
    {
        this.HierarchyDimensionGrouping = FlatData.HierarchyDimensionGrouping.AllInOne;
        this.LevelCreationParameters = new LevelCreationParameters();
    }
#endregion Constructor
    #region Properties

    #region Public

    public HierarchyDimensionGrouping HierarchyDimensionGrouping { get; set; }

    /// <summary>
    /// Created once in the constructor and only assignable inside this class, so callers change its
    /// properties instead of replacing it.
    /// </summary>
    public LevelCreationParameters LevelCreationParameters { get; private set; }

    public ITypedList TypedList { get; set; }

    public string DefaultDimensionName { get; set; }

    #endregion Public

    #endregion Properties
}
}
