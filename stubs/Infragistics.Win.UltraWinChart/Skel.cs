namespace Infragistics.Win.UltraWinChart { public class UltraChart : System.Windows.Forms.Control { } }
namespace Infragistics.UltraChart.Resources { public interface IRenderLabel { string ToString(System.Collections.Hashtable context); } }
namespace Infragistics.UltraChart.Resources.Appearance { public class PaintElement {} public class GradientEffect {} public class AxisItem {} public class ChartLayerAppearance {} public class TimeAxisAppearance {} public class ColumnChartAppearance {} public class ChartTextAppearance {} public class ChartArea {} }
namespace Infragistics.UltraChart.Shared.Styles { public enum ChartType {A} public enum LineDrawStyle {A} public enum AxisLabelLayoutBehaviors {A} public enum TextOrientation {A} public enum AxisTickStyle {A} public enum PaintElementType {A} public enum ColorModels {A} public enum ColorScaling {A} public enum LegendLocation {A} public enum AxisDataType {A} public enum TooltipStyle {A} public enum RulerGenre {A} public enum AxisNumber {A} }
namespace Infragistics.UltraChart.Shared.Events { public class ChartDataInvalidEventArgs : System.EventArgs {} }
namespace Infragistics.UltraChart.Core.Layers { public enum SetLabelAxisType {A} }
