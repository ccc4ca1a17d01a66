// The older Bms… names that the builders and screens of this part still use, pointed at the
// Torsatra… classes that replaced them.
global using BmsTreeModelNodeData = Graphs.BusinessLayer.Common.TorsatraTreeModelNodeData;
global using BmsGraphModelNodeData = Graphs.BusinessLayer.Common.TorsatraGraphModelNodeData;
global using BmsGenericNode = CydaLin.LogicOnly.Common.TorsatraGenericNode;
global using BmsDiagramType = CydaLin.LogicOnly.Enums.TorsatraDiagramType;
