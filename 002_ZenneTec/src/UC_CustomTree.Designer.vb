Partial Class UC_CustomTree
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Collapse", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Expand", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Use this box to find any text within the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance200 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Finds Account / Description in the tree", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance201 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Clears the highlighted text", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Resets the columns layout to the default design", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeColumnSet2 As Infragistics.Win.UltraWinTree.UltraTreeColumnSet = New Infragistics.Win.UltraWinTree.UltraTreeColumnSet()
        Dim Appearance202 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn1 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn2 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn3 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance203 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn4 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance204 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn5 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance205 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance206 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn6 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance207 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance208 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn7 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance209 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn8 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance210 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn9 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance211 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn10 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance212 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn11 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance213 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance214 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn12 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance215 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance216 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn13 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance217 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn14 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance218 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn15 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance219 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn16 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance220 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn17 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance221 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance222 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn18 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance223 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance224 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn19 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance225 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn20 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance226 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn21 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance227 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn22 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance228 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn23 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance229 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance230 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn24 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance231 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance232 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn25 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance233 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn26 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance234 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn27 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance235 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn28 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance236 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn29 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance237 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance238 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn30 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance239 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance240 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn31 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance241 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn32 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance242 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn33 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance243 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn34 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance244 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn35 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance245 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance246 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn36 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance247 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance248 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn37 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance249 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn38 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance250 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn39 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance251 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn40 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance252 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn41 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance253 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance254 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn42 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance255 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance256 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn43 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance257 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn44 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance258 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn45 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance259 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn46 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance260 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn47 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance261 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance262 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn48 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance263 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance264 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn49 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance265 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn50 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance266 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn51 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance267 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn52 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance268 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn53 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance269 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance270 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn54 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance271 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance272 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn55 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance273 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn56 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance274 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn57 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance275 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn58 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance276 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn59 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance277 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance278 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn60 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance279 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance280 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn61 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance281 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn62 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance282 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn63 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance283 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn64 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance284 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn65 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance285 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance286 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn66 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance287 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance288 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn67 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance289 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn68 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance290 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn69 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance291 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn70 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance292 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn71 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance293 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance294 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn72 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance295 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance296 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn73 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance297 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn74 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance298 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn75 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance299 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance300 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn76 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance301 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn77 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance302 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance303 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn78 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance304 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance305 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn79 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance306 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance307 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn80 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance308 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn81 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance309 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn82 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance310 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn83 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance311 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn84 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance312 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn85 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance313 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn86 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance314 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn87 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance315 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn88 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance316 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn89 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance317 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn90 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance318 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn91 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance319 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn92 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance320 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn93 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance321 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn94 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance322 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn95 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance323 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn96 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim UltraTreeNodeColumn97 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance324 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn98 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance325 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn99 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance326 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn100 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance327 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn101 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance328 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn102 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance329 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn103 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance330 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn104 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance331 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn105 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance332 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn106 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance333 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn107 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance334 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn108 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance335 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn109 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance336 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn110 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance337 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn111 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance338 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn112 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance339 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn113 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance340 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn114 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance341 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn115 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance342 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn116 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance343 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn117 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance344 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn118 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance345 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn119 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance346 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn120 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance347 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn121 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance348 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTreeNodeColumn122 As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = New Infragistics.Win.UltraWinTree.UltraTreeNodeColumn()
        Dim Appearance349 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_CustomTree))
        Dim Override2 As Infragistics.Win.UltraWinTree.Override = New Infragistics.Win.UltraWinTree.Override()
        Me.Btn_Collapse_to_Root = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_Expand = New Infragistics.Win.Misc.UltraButton()
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.TbFind = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.BtnFindText = New Infragistics.Win.Misc.UltraButton()
        Me.BtnClearHighlight = New Infragistics.Win.Misc.UltraButton()
        Me.BtnResetLayout = New Infragistics.Win.Misc.UltraButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LBL_REPORT_INFO = New System.Windows.Forms.Label()
        Me.CHC_HIDE_LOWER_LEVEL_DETAILS = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyValue = New System.Windows.Forms.ToolStripMenuItem()
        Me.EXPAND_SELECTED = New System.Windows.Forms.ToolStripMenuItem()
        Me.COLLAPSE_SELECTED = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenInVisual = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraSplitter1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.PanelChart = New Infragistics.Win.Misc.UltraPanel()
        Me.CUSTOM_TREE = New MyTree()
        CType(Me.TbFind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.PanelChart.SuspendLayout()
        CType(Me.CUSTOM_TREE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Btn_Collapse_to_Root
        '
        Me.Btn_Collapse_to_Root.Location = New System.Drawing.Point(27, 7)
        Me.Btn_Collapse_to_Root.Name = "Btn_Collapse_to_Root"
        Me.Btn_Collapse_to_Root.Size = New System.Drawing.Size(18, 18)
        Me.Btn_Collapse_to_Root.TabIndex = 4
        Me.Btn_Collapse_to_Root.Text = "-"
        UltraToolTipInfo7.ToolTipText = "Collapse"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Collapse_to_Root, UltraToolTipInfo7)
        '
        'Btn_Expand
        '
        Me.Btn_Expand.Location = New System.Drawing.Point(3, 7)
        Me.Btn_Expand.Name = "Btn_Expand"
        Me.Btn_Expand.Size = New System.Drawing.Size(18, 18)
        Me.Btn_Expand.TabIndex = 5
        Me.Btn_Expand.Text = "+"
        UltraToolTipInfo8.ToolTipText = "Expand"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Btn_Expand, UltraToolTipInfo8)
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.AutoPopDelay = 30000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.InitialDelay = 1
        '
        'TbFind
        '
        Me.TbFind.Location = New System.Drawing.Point(254, 6)
        Me.TbFind.Name = "TbFind"
        Me.TbFind.Size = New System.Drawing.Size(172, 21)
        Me.TbFind.TabIndex = 126
        UltraToolTipInfo9.ToolTipText = "Use this box to find any text within the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TbFind, UltraToolTipInfo9)
        '
        'BtnFindText
        '
        Appearance200.Image = My.Resources.Resources.eb_Filter
        Appearance200.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance200.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.BtnFindText.Appearance = Appearance200
        Me.BtnFindText.Location = New System.Drawing.Point(432, 5)
        Me.BtnFindText.Name = "BtnFindText"
        Me.BtnFindText.Size = New System.Drawing.Size(23, 23)
        Me.BtnFindText.TabIndex = 130
        UltraToolTipInfo10.ToolTipText = "Finds Account / Description in the tree"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnFindText, UltraToolTipInfo10)
        '
        'BtnClearHighlight
        '
        Appearance201.Image = My.Resources.Resources.eb_Filter_Remove
        Appearance201.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance201.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.BtnClearHighlight.Appearance = Appearance201
        Me.BtnClearHighlight.Location = New System.Drawing.Point(461, 5)
        Me.BtnClearHighlight.Name = "BtnClearHighlight"
        Me.BtnClearHighlight.Size = New System.Drawing.Size(23, 23)
        Me.BtnClearHighlight.TabIndex = 131
        UltraToolTipInfo11.ToolTipText = "Clears the highlighted text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnClearHighlight, UltraToolTipInfo11)
        '
        'BtnResetLayout
        '
        Me.BtnResetLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnResetLayout.Location = New System.Drawing.Point(715, 7)
        Me.BtnResetLayout.Name = "BtnResetLayout"
        Me.BtnResetLayout.Size = New System.Drawing.Size(95, 20)
        Me.BtnResetLayout.TabIndex = 134
        Me.BtnResetLayout.Text = "Reset Layout"
        UltraToolTipInfo12.ToolTipText = "Resets the columns layout to the default design"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnResetLayout, UltraToolTipInfo12)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BtnResetLayout)
        Me.Panel1.Controls.Add(Me.BtnFindText)
        Me.Panel1.Controls.Add(Me.BtnClearHighlight)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.TbFind)
        Me.Panel1.Controls.Add(Me.LBL_REPORT_INFO)
        Me.Panel1.Controls.Add(Me.CHC_HIDE_LOWER_LEVEL_DETAILS)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Btn_Expand)
        Me.Panel1.Controls.Add(Me.Btn_Collapse_to_Root)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(943, 32)
        Me.Panel1.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(218, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 129
        Me.Label2.Text = "Find:"
        '
        'LBL_REPORT_INFO
        '
        Me.LBL_REPORT_INFO.AutoSize = True
        Me.LBL_REPORT_INFO.BackColor = System.Drawing.Color.Transparent
        Me.LBL_REPORT_INFO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_REPORT_INFO.ForeColor = System.Drawing.Color.Black
        Me.LBL_REPORT_INFO.Location = New System.Drawing.Point(509, 10)
        Me.LBL_REPORT_INFO.Name = "LBL_REPORT_INFO"
        Me.LBL_REPORT_INFO.Size = New System.Drawing.Size(10, 13)
        Me.LBL_REPORT_INFO.TabIndex = 125
        Me.LBL_REPORT_INFO.Text = "."
        '
        'CHC_HIDE_LOWER_LEVEL_DETAILS
        '
        Me.CHC_HIDE_LOWER_LEVEL_DETAILS.AutoSize = True
        Me.CHC_HIDE_LOWER_LEVEL_DETAILS.Checked = My.MySettings.Default.HideLowerLevelDetails
        Me.CHC_HIDE_LOWER_LEVEL_DETAILS.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "HideLowerLevelDetails", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CHC_HIDE_LOWER_LEVEL_DETAILS.Location = New System.Drawing.Point(54, 8)
        Me.CHC_HIDE_LOWER_LEVEL_DETAILS.Name = "CHC_HIDE_LOWER_LEVEL_DETAILS"
        Me.CHC_HIDE_LOWER_LEVEL_DETAILS.Size = New System.Drawing.Size(134, 17)
        Me.CHC_HIDE_LOWER_LEVEL_DETAILS.TabIndex = 124
        Me.CHC_HIDE_LOWER_LEVEL_DETAILS.Text = "Hide lower level details"
        Me.CHC_HIDE_LOWER_LEVEL_DETAILS.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Purple
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(816, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(115, 15)
        Me.Label10.TabIndex = 123
        Me.Label10.Text = "Purple columns = Draft"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyValue, Me.EXPAND_SELECTED, Me.COLLAPSE_SELECTED, Me.OpenInVisual})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(151, 92)
        '
        'CopyValue
        '
        Me.CopyValue.Image = My.Resources.Resources.eb_Reports2
        Me.CopyValue.Name = "CopyValue"
        Me.CopyValue.Size = New System.Drawing.Size(150, 22)
        Me.CopyValue.Text = "Copy"
        '
        'EXPAND_SELECTED
        '
        Me.EXPAND_SELECTED.Image = My.Resources.Resources.Health
        Me.EXPAND_SELECTED.Name = "EXPAND_SELECTED"
        Me.EXPAND_SELECTED.Size = New System.Drawing.Size(150, 22)
        Me.EXPAND_SELECTED.Text = "Expand All"
        '
        'COLLAPSE_SELECTED
        '
        Me.COLLAPSE_SELECTED.Image = My.Resources.Resources.eb_collapse
        Me.COLLAPSE_SELECTED.Name = "COLLAPSE_SELECTED"
        Me.COLLAPSE_SELECTED.Size = New System.Drawing.Size(150, 22)
        Me.COLLAPSE_SELECTED.Text = "Collapse All"
        '
        'OpenInVisual
        '
        Me.OpenInVisual.Image = My.Resources.Resources.eb_Report_Load
        Me.OpenInVisual.Name = "OpenInVisual"
        Me.OpenInVisual.Size = New System.Drawing.Size(150, 22)
        Me.OpenInVisual.Text = "Open in Visual"
        '
        'UltraSplitter1
        '
        Me.UltraSplitter1.BackColor = System.Drawing.SystemColors.Control
        Me.UltraSplitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraSplitter1.Location = New System.Drawing.Point(0, 360)
        Me.UltraSplitter1.Name = "UltraSplitter1"
        Me.UltraSplitter1.RestoreExtent = 299
        Me.UltraSplitter1.Size = New System.Drawing.Size(943, 6)
        Me.UltraSplitter1.TabIndex = 133
        '
        'PanelChart
        '
        Me.PanelChart.DataBindings.Add(New System.Windows.Forms.Binding("Size", My.MySettings.Default, "FbPanelChartSize", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.PanelChart.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelChart.Location = New System.Drawing.Point(0, 366)
        Me.PanelChart.Name = "PanelChart"
        Me.PanelChart.Size = My.MySettings.Default.FbPanelChartSize
        Me.PanelChart.TabIndex = 134
        '
        'CUSTOM_TREE
        '
        Appearance26.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.CUSTOM_TREE.ColumnSettings.ActiveCellAppearance = Appearance26
        UltraTreeColumnSet2.AllowSorting = Infragistics.Win.DefaultableBoolean.[False]
        UltraTreeColumnSet2.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance202.BorderColor = System.Drawing.Color.Gray
        UltraTreeColumnSet2.CellAppearance = Appearance202
        UltraTreeNodeColumn1.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.None
        UltraTreeNodeColumn1.AutoSizeMode = CType(4, Infragistics.Win.UltraWinTree.ColumnAutoSizeMode)
        UltraTreeNodeColumn1.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        UltraTreeNodeColumn1.DataType = GetType(String)
        UltraTreeNodeColumn1.Key = "oTEXT"
        UltraTreeNodeColumn1.LayoutInfo.PreferredCellSize = New System.Drawing.Size(357, 22)
        UltraTreeNodeColumn1.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(357, 0)
        UltraTreeNodeColumn1.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn1.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn1.Text = "Account"
        UltraTreeNodeColumn2.AllowCellEdit = CType(4, Infragistics.Win.UltraWinTree.AllowCellEdit)
        UltraTreeNodeColumn2.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.None
        UltraTreeNodeColumn2.AutoSizeMode = Infragistics.Win.UltraWinTree.ColumnAutoSizeMode.Header
        UltraTreeNodeColumn2.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        UltraTreeNodeColumn2.DataType = GetType(Boolean)
        UltraTreeNodeColumn2.Key = "CHART"
        UltraTreeNodeColumn2.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn2.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn2.Text = "Chart"
        UltraTreeNodeColumn2.Visible = False
        UltraTreeNodeColumn3.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn3.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance203.TextHAlignAsString = "Right"
        UltraTreeNodeColumn3.CellAppearance = Appearance203
        UltraTreeNodeColumn3.DataType = GetType(Decimal)
        UltraTreeNodeColumn3.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn3.Key = "1"
        UltraTreeNodeColumn3.LayoutInfo.PreferredCellSize = New System.Drawing.Size(23, 16)
        UltraTreeNodeColumn3.LayoutInfo.PreferredLabelSize = New System.Drawing.Size(23, 0)
        UltraTreeNodeColumn3.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn3.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn4.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn4.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance204.TextHAlignAsString = "Right"
        UltraTreeNodeColumn4.CellAppearance = Appearance204
        UltraTreeNodeColumn4.DataType = GetType(Decimal)
        UltraTreeNodeColumn4.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn4.Key = "PrevYear_1"
        UltraTreeNodeColumn4.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn4.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn4.Visible = False
        Appearance205.BackColor = System.Drawing.Color.Gainsboro
        UltraTreeNodeColumn5.ActiveCellAppearance = Appearance205
        UltraTreeNodeColumn5.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn5.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance206.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance206.TextHAlignAsString = "Right"
        UltraTreeNodeColumn5.CellAppearance = Appearance206
        UltraTreeNodeColumn5.DataType = GetType(Decimal)
        UltraTreeNodeColumn5.Format = "#,##0%"
        UltraTreeNodeColumn5.Key = "C1"
        UltraTreeNodeColumn5.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn5.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn5.Visible = False
        Appearance207.BackColor = System.Drawing.Color.Cornsilk
        UltraTreeNodeColumn6.ActiveCellAppearance = Appearance207
        UltraTreeNodeColumn6.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn6.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance208.BackColor = System.Drawing.Color.PaleGoldenrod
        Appearance208.TextHAlignAsString = "Right"
        UltraTreeNodeColumn6.CellAppearance = Appearance208
        UltraTreeNodeColumn6.DataType = GetType(Decimal)
        UltraTreeNodeColumn6.Format = "#,##0%"
        UltraTreeNodeColumn6.Key = "PrevYear_C1"
        UltraTreeNodeColumn6.NullText = "0"
        UltraTreeNodeColumn6.Visible = False
        UltraTreeNodeColumn7.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn7.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance209.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(183, Byte), Integer))
        Appearance209.TextHAlignAsString = "Right"
        UltraTreeNodeColumn7.CellAppearance = Appearance209
        UltraTreeNodeColumn7.DataType = GetType(Decimal)
        UltraTreeNodeColumn7.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn7.Key = "Budget 1"
        UltraTreeNodeColumn7.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn7.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn7.Visible = False
        UltraTreeNodeColumn8.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn8.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance210.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance210.TextHAlignAsString = "Right"
        UltraTreeNodeColumn8.CellAppearance = Appearance210
        UltraTreeNodeColumn8.DataType = GetType(Decimal)
        UltraTreeNodeColumn8.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn8.Key = "Var 1"
        UltraTreeNodeColumn8.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn8.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn8.Visible = False
        UltraTreeNodeColumn9.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn9.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance211.TextHAlignAsString = "Right"
        UltraTreeNodeColumn9.CellAppearance = Appearance211
        UltraTreeNodeColumn9.DataType = GetType(Decimal)
        UltraTreeNodeColumn9.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn9.Key = "2"
        UltraTreeNodeColumn9.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn9.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn10.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn10.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance212.TextHAlignAsString = "Right"
        UltraTreeNodeColumn10.CellAppearance = Appearance212
        UltraTreeNodeColumn10.DataType = GetType(Decimal)
        UltraTreeNodeColumn10.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn10.Key = "PrevYear_2"
        UltraTreeNodeColumn10.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn10.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn10.Visible = False
        Appearance213.BackColor = System.Drawing.Color.Gainsboro
        UltraTreeNodeColumn11.ActiveCellAppearance = Appearance213
        UltraTreeNodeColumn11.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn11.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance214.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance214.TextHAlignAsString = "Right"
        UltraTreeNodeColumn11.CellAppearance = Appearance214
        UltraTreeNodeColumn11.DataType = GetType(Decimal)
        UltraTreeNodeColumn11.Format = "#,##0%"
        UltraTreeNodeColumn11.Key = "C2"
        UltraTreeNodeColumn11.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn11.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn11.Visible = False
        Appearance215.BackColor = System.Drawing.Color.Cornsilk
        UltraTreeNodeColumn12.ActiveCellAppearance = Appearance215
        UltraTreeNodeColumn12.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn12.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance216.BackColor = System.Drawing.Color.PaleGoldenrod
        Appearance216.TextHAlignAsString = "Right"
        UltraTreeNodeColumn12.CellAppearance = Appearance216
        UltraTreeNodeColumn12.DataType = GetType(Decimal)
        UltraTreeNodeColumn12.Format = "#,##0%"
        UltraTreeNodeColumn12.Key = "PrevYear_C2"
        UltraTreeNodeColumn12.NullText = "0"
        UltraTreeNodeColumn12.Visible = False
        UltraTreeNodeColumn13.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn13.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance217.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(183, Byte), Integer))
        Appearance217.TextHAlignAsString = "Right"
        UltraTreeNodeColumn13.CellAppearance = Appearance217
        UltraTreeNodeColumn13.DataType = GetType(Decimal)
        UltraTreeNodeColumn13.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn13.Key = "Budget 2"
        UltraTreeNodeColumn13.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn13.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn13.Visible = False
        UltraTreeNodeColumn14.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn14.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance218.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance218.TextHAlignAsString = "Right"
        UltraTreeNodeColumn14.CellAppearance = Appearance218
        UltraTreeNodeColumn14.DataType = GetType(Decimal)
        UltraTreeNodeColumn14.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn14.Key = "Var 2"
        UltraTreeNodeColumn14.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn14.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn14.Visible = False
        UltraTreeNodeColumn15.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn15.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance219.TextHAlignAsString = "Right"
        UltraTreeNodeColumn15.CellAppearance = Appearance219
        UltraTreeNodeColumn15.DataType = GetType(Decimal)
        UltraTreeNodeColumn15.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn15.Key = "3"
        UltraTreeNodeColumn15.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn15.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn16.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn16.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance220.TextHAlignAsString = "Right"
        UltraTreeNodeColumn16.CellAppearance = Appearance220
        UltraTreeNodeColumn16.DataType = GetType(Decimal)
        UltraTreeNodeColumn16.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn16.Key = "PrevYear_3"
        UltraTreeNodeColumn16.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn16.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn16.Visible = False
        Appearance221.BackColor = System.Drawing.Color.Gainsboro
        UltraTreeNodeColumn17.ActiveCellAppearance = Appearance221
        UltraTreeNodeColumn17.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn17.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance222.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance222.TextHAlignAsString = "Right"
        UltraTreeNodeColumn17.CellAppearance = Appearance222
        UltraTreeNodeColumn17.DataType = GetType(Decimal)
        UltraTreeNodeColumn17.Format = "#,##0%"
        UltraTreeNodeColumn17.Key = "C3"
        UltraTreeNodeColumn17.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn17.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn17.Visible = False
        Appearance223.BackColor = System.Drawing.Color.Cornsilk
        UltraTreeNodeColumn18.ActiveCellAppearance = Appearance223
        UltraTreeNodeColumn18.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn18.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance224.BackColor = System.Drawing.Color.PaleGoldenrod
        Appearance224.TextHAlignAsString = "Right"
        UltraTreeNodeColumn18.CellAppearance = Appearance224
        UltraTreeNodeColumn18.DataType = GetType(Decimal)
        UltraTreeNodeColumn18.Format = "#,##0%"
        UltraTreeNodeColumn18.Key = "PrevYear_C3"
        UltraTreeNodeColumn18.NullText = "0"
        UltraTreeNodeColumn18.Visible = False
        UltraTreeNodeColumn19.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn19.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance225.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(183, Byte), Integer))
        Appearance225.TextHAlignAsString = "Right"
        UltraTreeNodeColumn19.CellAppearance = Appearance225
        UltraTreeNodeColumn19.DataType = GetType(Decimal)
        UltraTreeNodeColumn19.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn19.Key = "Budget 3"
        UltraTreeNodeColumn19.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn19.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn19.Visible = False
        UltraTreeNodeColumn20.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn20.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance226.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance226.TextHAlignAsString = "Right"
        UltraTreeNodeColumn20.CellAppearance = Appearance226
        UltraTreeNodeColumn20.DataType = GetType(Decimal)
        UltraTreeNodeColumn20.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn20.Key = "Var 3"
        UltraTreeNodeColumn20.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn20.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn20.Visible = False
        UltraTreeNodeColumn21.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn21.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance227.TextHAlignAsString = "Right"
        UltraTreeNodeColumn21.CellAppearance = Appearance227
        UltraTreeNodeColumn21.DataType = GetType(Decimal)
        UltraTreeNodeColumn21.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn21.Key = "4"
        UltraTreeNodeColumn21.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn21.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn22.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn22.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance228.TextHAlignAsString = "Right"
        UltraTreeNodeColumn22.CellAppearance = Appearance228
        UltraTreeNodeColumn22.DataType = GetType(Decimal)
        UltraTreeNodeColumn22.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn22.Key = "PrevYear_4"
        UltraTreeNodeColumn22.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn22.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn22.Visible = False
        Appearance229.BackColor = System.Drawing.Color.Gainsboro
        UltraTreeNodeColumn23.ActiveCellAppearance = Appearance229
        UltraTreeNodeColumn23.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn23.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance230.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance230.TextHAlignAsString = "Right"
        UltraTreeNodeColumn23.CellAppearance = Appearance230
        UltraTreeNodeColumn23.DataType = GetType(Decimal)
        UltraTreeNodeColumn23.Format = "#,##0%"
        UltraTreeNodeColumn23.Key = "C4"
        UltraTreeNodeColumn23.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn23.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn23.Visible = False
        Appearance231.BackColor = System.Drawing.Color.Cornsilk
        UltraTreeNodeColumn24.ActiveCellAppearance = Appearance231
        UltraTreeNodeColumn24.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn24.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance232.BackColor = System.Drawing.Color.PaleGoldenrod
        Appearance232.TextHAlignAsString = "Right"
        UltraTreeNodeColumn24.CellAppearance = Appearance232
        UltraTreeNodeColumn24.DataType = GetType(Decimal)
        UltraTreeNodeColumn24.Format = "#,##0%"
        UltraTreeNodeColumn24.Key = "PrevYear_C4"
        UltraTreeNodeColumn24.NullText = "0"
        UltraTreeNodeColumn24.Visible = False
        UltraTreeNodeColumn25.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn25.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance233.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(183, Byte), Integer))
        Appearance233.TextHAlignAsString = "Right"
        UltraTreeNodeColumn25.CellAppearance = Appearance233
        UltraTreeNodeColumn25.DataType = GetType(Decimal)
        UltraTreeNodeColumn25.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn25.Key = "Budget 4"
        UltraTreeNodeColumn25.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn25.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn25.Visible = False
        UltraTreeNodeColumn26.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn26.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance234.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance234.TextHAlignAsString = "Right"
        UltraTreeNodeColumn26.CellAppearance = Appearance234
        UltraTreeNodeColumn26.DataType = GetType(Decimal)
        UltraTreeNodeColumn26.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn26.Key = "Var 4"
        UltraTreeNodeColumn26.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn26.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn26.Visible = False
        UltraTreeNodeColumn27.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn27.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance235.TextHAlignAsString = "Right"
        UltraTreeNodeColumn27.CellAppearance = Appearance235
        UltraTreeNodeColumn27.DataType = GetType(Decimal)
        UltraTreeNodeColumn27.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn27.Key = "5"
        UltraTreeNodeColumn27.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn27.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn28.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn28.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance236.TextHAlignAsString = "Right"
        UltraTreeNodeColumn28.CellAppearance = Appearance236
        UltraTreeNodeColumn28.DataType = GetType(Decimal)
        UltraTreeNodeColumn28.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn28.Key = "PrevYear_5"
        UltraTreeNodeColumn28.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn28.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn28.Visible = False
        Appearance237.BackColor = System.Drawing.Color.Gainsboro
        UltraTreeNodeColumn29.ActiveCellAppearance = Appearance237
        UltraTreeNodeColumn29.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn29.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance238.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance238.TextHAlignAsString = "Right"
        UltraTreeNodeColumn29.CellAppearance = Appearance238
        UltraTreeNodeColumn29.DataType = GetType(Decimal)
        UltraTreeNodeColumn29.Format = "#,##0%"
        UltraTreeNodeColumn29.Key = "C5"
        UltraTreeNodeColumn29.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn29.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn29.Visible = False
        Appearance239.BackColor = System.Drawing.Color.Cornsilk
        UltraTreeNodeColumn30.ActiveCellAppearance = Appearance239
        UltraTreeNodeColumn30.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn30.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance240.BackColor = System.Drawing.Color.PaleGoldenrod
        Appearance240.TextHAlignAsString = "Right"
        UltraTreeNodeColumn30.CellAppearance = Appearance240
        UltraTreeNodeColumn30.DataType = GetType(Decimal)
        UltraTreeNodeColumn30.Format = "#,##0%"
        UltraTreeNodeColumn30.Key = "PrevYear_C5"
        UltraTreeNodeColumn30.NullText = "0"
        UltraTreeNodeColumn30.Visible = False
        UltraTreeNodeColumn31.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn31.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance241.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(183, Byte), Integer))
        Appearance241.TextHAlignAsString = "Right"
        UltraTreeNodeColumn31.CellAppearance = Appearance241
        UltraTreeNodeColumn31.DataType = GetType(Decimal)
        UltraTreeNodeColumn31.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn31.Key = "Budget 5"
        UltraTreeNodeColumn31.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn31.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn31.Visible = False
        UltraTreeNodeColumn32.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn32.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance242.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance242.TextHAlignAsString = "Right"
        UltraTreeNodeColumn32.CellAppearance = Appearance242
        UltraTreeNodeColumn32.DataType = GetType(Decimal)
        UltraTreeNodeColumn32.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn32.Key = "Var 5"
        UltraTreeNodeColumn32.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn32.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn32.Visible = False
        UltraTreeNodeColumn33.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn33.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance243.TextHAlignAsString = "Right"
        UltraTreeNodeColumn33.CellAppearance = Appearance243
        UltraTreeNodeColumn33.DataType = GetType(Decimal)
        UltraTreeNodeColumn33.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn33.Key = "6"
        UltraTreeNodeColumn33.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn33.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn34.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn34.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance244.TextHAlignAsString = "Right"
        UltraTreeNodeColumn34.CellAppearance = Appearance244
        UltraTreeNodeColumn34.DataType = GetType(Decimal)
        UltraTreeNodeColumn34.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn34.Key = "PrevYear_6"
        UltraTreeNodeColumn34.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn34.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn34.Visible = False
        Appearance245.BackColor = System.Drawing.Color.Gainsboro
        UltraTreeNodeColumn35.ActiveCellAppearance = Appearance245
        UltraTreeNodeColumn35.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn35.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance246.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance246.TextHAlignAsString = "Right"
        UltraTreeNodeColumn35.CellAppearance = Appearance246
        UltraTreeNodeColumn35.DataType = GetType(Decimal)
        UltraTreeNodeColumn35.Format = "#,##0%"
        UltraTreeNodeColumn35.Key = "C6"
        UltraTreeNodeColumn35.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn35.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn35.Visible = False
        Appearance247.BackColor = System.Drawing.Color.Cornsilk
        UltraTreeNodeColumn36.ActiveCellAppearance = Appearance247
        UltraTreeNodeColumn36.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn36.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance248.BackColor = System.Drawing.Color.PaleGoldenrod
        Appearance248.TextHAlignAsString = "Right"
        UltraTreeNodeColumn36.CellAppearance = Appearance248
        UltraTreeNodeColumn36.DataType = GetType(Decimal)
        UltraTreeNodeColumn36.Format = "#,##0%"
        UltraTreeNodeColumn36.Key = "PrevYear_C6"
        UltraTreeNodeColumn36.NullText = "0"
        UltraTreeNodeColumn36.Visible = False
        UltraTreeNodeColumn37.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn37.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance249.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(183, Byte), Integer))
        Appearance249.TextHAlignAsString = "Right"
        UltraTreeNodeColumn37.CellAppearance = Appearance249
        UltraTreeNodeColumn37.DataType = GetType(Decimal)
        UltraTreeNodeColumn37.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn37.Key = "Budget 6"
        UltraTreeNodeColumn37.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn37.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn37.Visible = False
        UltraTreeNodeColumn38.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn38.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance250.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance250.TextHAlignAsString = "Right"
        UltraTreeNodeColumn38.CellAppearance = Appearance250
        UltraTreeNodeColumn38.DataType = GetType(Decimal)
        UltraTreeNodeColumn38.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn38.Key = "Var 6"
        UltraTreeNodeColumn38.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn38.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn38.Visible = False
        UltraTreeNodeColumn39.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn39.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance251.TextHAlignAsString = "Right"
        UltraTreeNodeColumn39.CellAppearance = Appearance251
        UltraTreeNodeColumn39.DataType = GetType(Decimal)
        UltraTreeNodeColumn39.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn39.Key = "7"
        UltraTreeNodeColumn39.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn39.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn40.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn40.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance252.TextHAlignAsString = "Right"
        UltraTreeNodeColumn40.CellAppearance = Appearance252
        UltraTreeNodeColumn40.DataType = GetType(Decimal)
        UltraTreeNodeColumn40.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn40.Key = "PrevYear_7"
        UltraTreeNodeColumn40.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn40.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn40.Visible = False
        Appearance253.BackColor = System.Drawing.Color.Gainsboro
        UltraTreeNodeColumn41.ActiveCellAppearance = Appearance253
        UltraTreeNodeColumn41.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn41.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance254.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance254.TextHAlignAsString = "Right"
        UltraTreeNodeColumn41.CellAppearance = Appearance254
        UltraTreeNodeColumn41.DataType = GetType(Decimal)
        UltraTreeNodeColumn41.Format = "#,##0%"
        UltraTreeNodeColumn41.Key = "C7"
        UltraTreeNodeColumn41.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn41.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn41.Visible = False
        Appearance255.BackColor = System.Drawing.Color.Cornsilk
        UltraTreeNodeColumn42.ActiveCellAppearance = Appearance255
        UltraTreeNodeColumn42.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn42.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance256.BackColor = System.Drawing.Color.PaleGoldenrod
        Appearance256.TextHAlignAsString = "Right"
        UltraTreeNodeColumn42.CellAppearance = Appearance256
        UltraTreeNodeColumn42.DataType = GetType(Decimal)
        UltraTreeNodeColumn42.Format = "#,##0%"
        UltraTreeNodeColumn42.Key = "PrevYear_C7"
        UltraTreeNodeColumn42.NullText = "0"
        UltraTreeNodeColumn42.Visible = False
        UltraTreeNodeColumn43.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn43.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance257.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(183, Byte), Integer))
        Appearance257.TextHAlignAsString = "Right"
        UltraTreeNodeColumn43.CellAppearance = Appearance257
        UltraTreeNodeColumn43.DataType = GetType(Decimal)
        UltraTreeNodeColumn43.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn43.Key = "Budget 7"
        UltraTreeNodeColumn43.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn43.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn43.Visible = False
        UltraTreeNodeColumn44.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn44.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance258.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance258.TextHAlignAsString = "Right"
        UltraTreeNodeColumn44.CellAppearance = Appearance258
        UltraTreeNodeColumn44.DataType = GetType(Decimal)
        UltraTreeNodeColumn44.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn44.Key = "Var 7"
        UltraTreeNodeColumn44.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn44.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn44.Visible = False
        UltraTreeNodeColumn45.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn45.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance259.TextHAlignAsString = "Right"
        UltraTreeNodeColumn45.CellAppearance = Appearance259
        UltraTreeNodeColumn45.DataType = GetType(Decimal)
        UltraTreeNodeColumn45.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn45.Key = "8"
        UltraTreeNodeColumn45.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn45.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn46.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn46.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance260.TextHAlignAsString = "Right"
        UltraTreeNodeColumn46.CellAppearance = Appearance260
        UltraTreeNodeColumn46.DataType = GetType(Decimal)
        UltraTreeNodeColumn46.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn46.Key = "PrevYear_8"
        UltraTreeNodeColumn46.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn46.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn46.Visible = False
        Appearance261.BackColor = System.Drawing.Color.Gainsboro
        UltraTreeNodeColumn47.ActiveCellAppearance = Appearance261
        UltraTreeNodeColumn47.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn47.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance262.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance262.TextHAlignAsString = "Right"
        UltraTreeNodeColumn47.CellAppearance = Appearance262
        UltraTreeNodeColumn47.DataType = GetType(Decimal)
        UltraTreeNodeColumn47.Format = "#,##0%"
        UltraTreeNodeColumn47.Key = "C8"
        UltraTreeNodeColumn47.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn47.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn47.Visible = False
        Appearance263.BackColor = System.Drawing.Color.Cornsilk
        UltraTreeNodeColumn48.ActiveCellAppearance = Appearance263
        UltraTreeNodeColumn48.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn48.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance264.BackColor = System.Drawing.Color.PaleGoldenrod
        Appearance264.TextHAlignAsString = "Right"
        UltraTreeNodeColumn48.CellAppearance = Appearance264
        UltraTreeNodeColumn48.DataType = GetType(Decimal)
        UltraTreeNodeColumn48.Format = "#,##0%"
        UltraTreeNodeColumn48.Key = "PrevYear_C8"
        UltraTreeNodeColumn48.NullText = "0"
        UltraTreeNodeColumn48.Visible = False
        UltraTreeNodeColumn49.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn49.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance265.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(183, Byte), Integer))
        Appearance265.TextHAlignAsString = "Right"
        UltraTreeNodeColumn49.CellAppearance = Appearance265
        UltraTreeNodeColumn49.DataType = GetType(Decimal)
        UltraTreeNodeColumn49.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn49.Key = "Budget 8"
        UltraTreeNodeColumn49.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn49.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn49.Visible = False
        UltraTreeNodeColumn50.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn50.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance266.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance266.TextHAlignAsString = "Right"
        UltraTreeNodeColumn50.CellAppearance = Appearance266
        UltraTreeNodeColumn50.DataType = GetType(Decimal)
        UltraTreeNodeColumn50.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn50.Key = "Var 8"
        UltraTreeNodeColumn50.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn50.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn50.Visible = False
        UltraTreeNodeColumn51.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn51.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance267.TextHAlignAsString = "Right"
        UltraTreeNodeColumn51.CellAppearance = Appearance267
        UltraTreeNodeColumn51.DataType = GetType(Decimal)
        UltraTreeNodeColumn51.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn51.Key = "9"
        UltraTreeNodeColumn51.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn51.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn52.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn52.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance268.TextHAlignAsString = "Right"
        UltraTreeNodeColumn52.CellAppearance = Appearance268
        UltraTreeNodeColumn52.DataType = GetType(Decimal)
        UltraTreeNodeColumn52.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn52.Key = "PrevYear_9"
        UltraTreeNodeColumn52.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn52.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn52.Visible = False
        Appearance269.BackColor = System.Drawing.Color.Gainsboro
        UltraTreeNodeColumn53.ActiveCellAppearance = Appearance269
        UltraTreeNodeColumn53.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn53.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance270.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance270.TextHAlignAsString = "Right"
        UltraTreeNodeColumn53.CellAppearance = Appearance270
        UltraTreeNodeColumn53.DataType = GetType(Decimal)
        UltraTreeNodeColumn53.Format = "#,##0%"
        UltraTreeNodeColumn53.Key = "C9"
        UltraTreeNodeColumn53.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn53.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn53.Visible = False
        Appearance271.BackColor = System.Drawing.Color.Cornsilk
        UltraTreeNodeColumn54.ActiveCellAppearance = Appearance271
        UltraTreeNodeColumn54.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn54.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance272.BackColor = System.Drawing.Color.PaleGoldenrod
        Appearance272.TextHAlignAsString = "Right"
        UltraTreeNodeColumn54.CellAppearance = Appearance272
        UltraTreeNodeColumn54.DataType = GetType(Decimal)
        UltraTreeNodeColumn54.Format = "#,##0%"
        UltraTreeNodeColumn54.Key = "PrevYear_C9"
        UltraTreeNodeColumn54.NullText = "0"
        UltraTreeNodeColumn54.Visible = False
        UltraTreeNodeColumn55.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn55.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance273.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(183, Byte), Integer))
        Appearance273.TextHAlignAsString = "Right"
        UltraTreeNodeColumn55.CellAppearance = Appearance273
        UltraTreeNodeColumn55.DataType = GetType(Decimal)
        UltraTreeNodeColumn55.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn55.Key = "Budget 9"
        UltraTreeNodeColumn55.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn55.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn55.Visible = False
        UltraTreeNodeColumn56.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn56.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance274.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance274.TextHAlignAsString = "Right"
        UltraTreeNodeColumn56.CellAppearance = Appearance274
        UltraTreeNodeColumn56.DataType = GetType(Decimal)
        UltraTreeNodeColumn56.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn56.Key = "Var 9"
        UltraTreeNodeColumn56.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn56.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn56.Visible = False
        UltraTreeNodeColumn57.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn57.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance275.TextHAlignAsString = "Right"
        UltraTreeNodeColumn57.CellAppearance = Appearance275
        UltraTreeNodeColumn57.DataType = GetType(Decimal)
        UltraTreeNodeColumn57.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn57.Key = "10"
        UltraTreeNodeColumn57.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn57.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn58.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn58.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance276.TextHAlignAsString = "Right"
        UltraTreeNodeColumn58.CellAppearance = Appearance276
        UltraTreeNodeColumn58.DataType = GetType(Decimal)
        UltraTreeNodeColumn58.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn58.Key = "PrevYear_10"
        UltraTreeNodeColumn58.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn58.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn58.Visible = False
        Appearance277.BackColor = System.Drawing.Color.Gainsboro
        UltraTreeNodeColumn59.ActiveCellAppearance = Appearance277
        UltraTreeNodeColumn59.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn59.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance278.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance278.TextHAlignAsString = "Right"
        UltraTreeNodeColumn59.CellAppearance = Appearance278
        UltraTreeNodeColumn59.DataType = GetType(Decimal)
        UltraTreeNodeColumn59.Format = "#,##0%"
        UltraTreeNodeColumn59.Key = "C10"
        UltraTreeNodeColumn59.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn59.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn59.Visible = False
        Appearance279.BackColor = System.Drawing.Color.Cornsilk
        UltraTreeNodeColumn60.ActiveCellAppearance = Appearance279
        UltraTreeNodeColumn60.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn60.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance280.BackColor = System.Drawing.Color.PaleGoldenrod
        Appearance280.TextHAlignAsString = "Right"
        UltraTreeNodeColumn60.CellAppearance = Appearance280
        UltraTreeNodeColumn60.DataType = GetType(Decimal)
        UltraTreeNodeColumn60.Format = "#,##0%"
        UltraTreeNodeColumn60.Key = "PrevYear_C10"
        UltraTreeNodeColumn60.NullText = "0"
        UltraTreeNodeColumn60.Visible = False
        UltraTreeNodeColumn61.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn61.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance281.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(183, Byte), Integer))
        Appearance281.TextHAlignAsString = "Right"
        UltraTreeNodeColumn61.CellAppearance = Appearance281
        UltraTreeNodeColumn61.DataType = GetType(Decimal)
        UltraTreeNodeColumn61.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn61.Key = "Budget 10"
        UltraTreeNodeColumn61.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn61.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn61.Visible = False
        UltraTreeNodeColumn62.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn62.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance282.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance282.TextHAlignAsString = "Right"
        UltraTreeNodeColumn62.CellAppearance = Appearance282
        UltraTreeNodeColumn62.DataType = GetType(Decimal)
        UltraTreeNodeColumn62.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn62.Key = "Var 10"
        UltraTreeNodeColumn62.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn62.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn62.Visible = False
        UltraTreeNodeColumn63.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn63.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance283.TextHAlignAsString = "Right"
        UltraTreeNodeColumn63.CellAppearance = Appearance283
        UltraTreeNodeColumn63.DataType = GetType(Decimal)
        UltraTreeNodeColumn63.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn63.Key = "11"
        UltraTreeNodeColumn63.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn63.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn64.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn64.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance284.TextHAlignAsString = "Right"
        UltraTreeNodeColumn64.CellAppearance = Appearance284
        UltraTreeNodeColumn64.DataType = GetType(Decimal)
        UltraTreeNodeColumn64.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn64.Key = "PrevYear_11"
        UltraTreeNodeColumn64.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn64.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn64.Visible = False
        Appearance285.BackColor = System.Drawing.Color.Gainsboro
        UltraTreeNodeColumn65.ActiveCellAppearance = Appearance285
        UltraTreeNodeColumn65.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn65.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance286.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance286.TextHAlignAsString = "Right"
        UltraTreeNodeColumn65.CellAppearance = Appearance286
        UltraTreeNodeColumn65.DataType = GetType(Decimal)
        UltraTreeNodeColumn65.Format = "#,##0%"
        UltraTreeNodeColumn65.Key = "C11"
        UltraTreeNodeColumn65.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn65.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn65.Visible = False
        Appearance287.BackColor = System.Drawing.Color.Cornsilk
        UltraTreeNodeColumn66.ActiveCellAppearance = Appearance287
        UltraTreeNodeColumn66.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn66.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance288.BackColor = System.Drawing.Color.PaleGoldenrod
        Appearance288.TextHAlignAsString = "Right"
        UltraTreeNodeColumn66.CellAppearance = Appearance288
        UltraTreeNodeColumn66.DataType = GetType(Decimal)
        UltraTreeNodeColumn66.Format = "#,##0%"
        UltraTreeNodeColumn66.Key = "PrevYear_C11"
        UltraTreeNodeColumn66.NullText = "0"
        UltraTreeNodeColumn66.Visible = False
        UltraTreeNodeColumn67.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn67.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance289.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(183, Byte), Integer))
        Appearance289.TextHAlignAsString = "Right"
        UltraTreeNodeColumn67.CellAppearance = Appearance289
        UltraTreeNodeColumn67.DataType = GetType(Decimal)
        UltraTreeNodeColumn67.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn67.Key = "Budget 11"
        UltraTreeNodeColumn67.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn67.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn67.Visible = False
        UltraTreeNodeColumn68.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn68.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance290.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance290.TextHAlignAsString = "Right"
        UltraTreeNodeColumn68.CellAppearance = Appearance290
        UltraTreeNodeColumn68.DataType = GetType(Decimal)
        UltraTreeNodeColumn68.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn68.Key = "Var 11"
        UltraTreeNodeColumn68.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn68.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn68.Visible = False
        UltraTreeNodeColumn69.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn69.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance291.TextHAlignAsString = "Right"
        UltraTreeNodeColumn69.CellAppearance = Appearance291
        UltraTreeNodeColumn69.DataType = GetType(Decimal)
        UltraTreeNodeColumn69.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn69.Key = "12"
        UltraTreeNodeColumn69.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn69.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn70.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn70.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance292.TextHAlignAsString = "Right"
        UltraTreeNodeColumn70.CellAppearance = Appearance292
        UltraTreeNodeColumn70.DataType = GetType(Decimal)
        UltraTreeNodeColumn70.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn70.Key = "PrevYear_12"
        UltraTreeNodeColumn70.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn70.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn70.Visible = False
        Appearance293.BackColor = System.Drawing.Color.Gainsboro
        UltraTreeNodeColumn71.ActiveCellAppearance = Appearance293
        UltraTreeNodeColumn71.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn71.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance294.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance294.TextHAlignAsString = "Right"
        UltraTreeNodeColumn71.CellAppearance = Appearance294
        UltraTreeNodeColumn71.DataType = GetType(Decimal)
        UltraTreeNodeColumn71.Format = "#,##0%"
        UltraTreeNodeColumn71.Key = "C12"
        UltraTreeNodeColumn71.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn71.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn71.Visible = False
        Appearance295.BackColor = System.Drawing.Color.Cornsilk
        UltraTreeNodeColumn72.ActiveCellAppearance = Appearance295
        UltraTreeNodeColumn72.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn72.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance296.BackColor = System.Drawing.Color.PaleGoldenrod
        Appearance296.TextHAlignAsString = "Right"
        UltraTreeNodeColumn72.CellAppearance = Appearance296
        UltraTreeNodeColumn72.DataType = GetType(Decimal)
        UltraTreeNodeColumn72.Format = "#,##0%"
        UltraTreeNodeColumn72.Key = "PrevYear_C12"
        UltraTreeNodeColumn72.NullText = "0"
        UltraTreeNodeColumn72.Visible = False
        UltraTreeNodeColumn73.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn73.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance297.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(183, Byte), Integer))
        Appearance297.TextHAlignAsString = "Right"
        UltraTreeNodeColumn73.CellAppearance = Appearance297
        UltraTreeNodeColumn73.DataType = GetType(Decimal)
        UltraTreeNodeColumn73.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn73.Key = "Budget 12"
        UltraTreeNodeColumn73.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn73.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn73.Visible = False
        UltraTreeNodeColumn74.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn74.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance298.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance298.TextHAlignAsString = "Right"
        UltraTreeNodeColumn74.CellAppearance = Appearance298
        UltraTreeNodeColumn74.DataType = GetType(Decimal)
        UltraTreeNodeColumn74.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn74.Key = "Var 12"
        UltraTreeNodeColumn74.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn74.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn74.Visible = False
        UltraTreeNodeColumn75.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn75.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance299.FontData.BoldAsString = "True"
        Appearance299.TextHAlignAsString = "Right"
        UltraTreeNodeColumn75.CellAppearance = Appearance299
        UltraTreeNodeColumn75.DataType = GetType(Decimal)
        UltraTreeNodeColumn75.Format = "#,##0;(#,##0)"
        Appearance300.FontData.BoldAsString = "True"
        UltraTreeNodeColumn75.HeaderAppearance = Appearance300
        UltraTreeNodeColumn75.Key = "YTD"
        UltraTreeNodeColumn75.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn75.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn75.Text = "YTD"
        UltraTreeNodeColumn76.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn76.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance301.FontData.BoldAsString = "True"
        Appearance301.TextHAlignAsString = "Right"
        UltraTreeNodeColumn76.CellAppearance = Appearance301
        UltraTreeNodeColumn76.DataType = GetType(Decimal)
        UltraTreeNodeColumn76.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn76.Key = "PrevYear_YTD"
        UltraTreeNodeColumn76.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn76.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn76.Text = "YTD Prev Year"
        UltraTreeNodeColumn76.Visible = False
        Appearance302.BackColor = System.Drawing.Color.Gainsboro
        UltraTreeNodeColumn77.ActiveCellAppearance = Appearance302
        UltraTreeNodeColumn77.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn77.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance303.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Appearance303.FontData.BoldAsString = "True"
        Appearance303.TextHAlignAsString = "Right"
        UltraTreeNodeColumn77.CellAppearance = Appearance303
        UltraTreeNodeColumn77.DataType = GetType(Decimal)
        UltraTreeNodeColumn77.Format = "#,##0%"
        UltraTreeNodeColumn77.Key = "C_YTD"
        UltraTreeNodeColumn77.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn77.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn77.Text = "YTD%"
        UltraTreeNodeColumn77.Visible = False
        Appearance304.BackColor = System.Drawing.Color.Cornsilk
        UltraTreeNodeColumn78.ActiveCellAppearance = Appearance304
        UltraTreeNodeColumn78.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn78.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance305.BackColor = System.Drawing.Color.PaleGoldenrod
        Appearance305.TextHAlignAsString = "Right"
        UltraTreeNodeColumn78.CellAppearance = Appearance305
        UltraTreeNodeColumn78.DataType = GetType(Decimal)
        UltraTreeNodeColumn78.Format = "#,##0%"
        UltraTreeNodeColumn78.Key = "PrevYear_C_YTD"
        UltraTreeNodeColumn78.NullText = "0"
        UltraTreeNodeColumn78.Visible = False
        UltraTreeNodeColumn79.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn79.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance306.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(183, Byte), Integer))
        Appearance306.FontData.BoldAsString = "True"
        Appearance306.TextHAlignAsString = "Right"
        UltraTreeNodeColumn79.CellAppearance = Appearance306
        UltraTreeNodeColumn79.DataType = GetType(Decimal)
        UltraTreeNodeColumn79.Format = "#,##0;(#,##0)"
        Appearance307.FontData.BoldAsString = "True"
        UltraTreeNodeColumn79.HeaderAppearance = Appearance307
        UltraTreeNodeColumn79.Key = "Budget YTD"
        UltraTreeNodeColumn79.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn79.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn79.Visible = False
        UltraTreeNodeColumn80.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn80.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance308.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance308.FontData.BoldAsString = "True"
        Appearance308.TextHAlignAsString = "Right"
        UltraTreeNodeColumn80.CellAppearance = Appearance308
        UltraTreeNodeColumn80.DataType = GetType(Decimal)
        UltraTreeNodeColumn80.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn80.Key = "Var YTD"
        UltraTreeNodeColumn80.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn80.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn80.Visible = False
        UltraTreeNodeColumn81.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn81.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance309.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(37, Byte), Integer))
        UltraTreeNodeColumn81.CellAppearance = Appearance309
        UltraTreeNodeColumn81.DataType = GetType(String)
        UltraTreeNodeColumn81.Key = "VisualMappedAccId"
        UltraTreeNodeColumn81.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn81.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn81.Text = "Visual Mapped Account"
        UltraTreeNodeColumn81.Visible = False
        UltraTreeNodeColumn82.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn82.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance310.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(37, Byte), Integer))
        UltraTreeNodeColumn82.CellAppearance = Appearance310
        UltraTreeNodeColumn82.DataType = GetType(String)
        UltraTreeNodeColumn82.Key = "VisualMappedAccDesc"
        UltraTreeNodeColumn82.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn82.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn82.Text = "Visual Mapped Acc Desc"
        UltraTreeNodeColumn82.Visible = False
        UltraTreeNodeColumn83.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn83.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance311.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(37, Byte), Integer))
        Appearance311.TextHAlignAsString = "Right"
        UltraTreeNodeColumn83.CellAppearance = Appearance311
        UltraTreeNodeColumn83.DataType = GetType(Decimal)
        UltraTreeNodeColumn83.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn83.Key = "VM_MAP_ACC_A_1"
        UltraTreeNodeColumn83.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn83.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn83.Visible = False
        UltraTreeNodeColumn84.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn84.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance312.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(37, Byte), Integer))
        Appearance312.TextHAlignAsString = "Right"
        UltraTreeNodeColumn84.CellAppearance = Appearance312
        UltraTreeNodeColumn84.DataType = GetType(Decimal)
        UltraTreeNodeColumn84.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn84.Key = "VM_MAP_ACC_A_2"
        UltraTreeNodeColumn84.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn84.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn84.Visible = False
        UltraTreeNodeColumn85.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn85.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance313.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(37, Byte), Integer))
        Appearance313.TextHAlignAsString = "Right"
        UltraTreeNodeColumn85.CellAppearance = Appearance313
        UltraTreeNodeColumn85.DataType = GetType(Decimal)
        UltraTreeNodeColumn85.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn85.Key = "VM_MAP_ACC_A_3"
        UltraTreeNodeColumn85.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn85.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn85.Visible = False
        UltraTreeNodeColumn86.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn86.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance314.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(37, Byte), Integer))
        Appearance314.TextHAlignAsString = "Right"
        UltraTreeNodeColumn86.CellAppearance = Appearance314
        UltraTreeNodeColumn86.DataType = GetType(Decimal)
        UltraTreeNodeColumn86.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn86.Key = "VM_MAP_ACC_A_4"
        UltraTreeNodeColumn86.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn86.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn86.Visible = False
        UltraTreeNodeColumn87.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn87.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance315.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(37, Byte), Integer))
        Appearance315.TextHAlignAsString = "Right"
        UltraTreeNodeColumn87.CellAppearance = Appearance315
        UltraTreeNodeColumn87.DataType = GetType(Decimal)
        UltraTreeNodeColumn87.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn87.Key = "VM_MAP_ACC_A_5"
        UltraTreeNodeColumn87.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn87.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn87.Visible = False
        UltraTreeNodeColumn88.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn88.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance316.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(37, Byte), Integer))
        Appearance316.TextHAlignAsString = "Right"
        UltraTreeNodeColumn88.CellAppearance = Appearance316
        UltraTreeNodeColumn88.DataType = GetType(Decimal)
        UltraTreeNodeColumn88.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn88.Key = "VM_MAP_ACC_A_6"
        UltraTreeNodeColumn88.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn88.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn88.Visible = False
        UltraTreeNodeColumn89.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn89.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance317.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(37, Byte), Integer))
        Appearance317.TextHAlignAsString = "Right"
        UltraTreeNodeColumn89.CellAppearance = Appearance317
        UltraTreeNodeColumn89.DataType = GetType(Decimal)
        UltraTreeNodeColumn89.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn89.Key = "VM_MAP_ACC_A_7"
        UltraTreeNodeColumn89.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn89.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn89.Visible = False
        UltraTreeNodeColumn90.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn90.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance318.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(37, Byte), Integer))
        Appearance318.TextHAlignAsString = "Right"
        UltraTreeNodeColumn90.CellAppearance = Appearance318
        UltraTreeNodeColumn90.DataType = GetType(Decimal)
        UltraTreeNodeColumn90.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn90.Key = "VM_MAP_ACC_A_8"
        UltraTreeNodeColumn90.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn90.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn90.Visible = False
        UltraTreeNodeColumn91.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn91.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance319.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(37, Byte), Integer))
        Appearance319.TextHAlignAsString = "Right"
        UltraTreeNodeColumn91.CellAppearance = Appearance319
        UltraTreeNodeColumn91.DataType = GetType(Decimal)
        UltraTreeNodeColumn91.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn91.Key = "VM_MAP_ACC_A_9"
        UltraTreeNodeColumn91.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn91.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn91.Visible = False
        UltraTreeNodeColumn92.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn92.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance320.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(37, Byte), Integer))
        Appearance320.TextHAlignAsString = "Right"
        UltraTreeNodeColumn92.CellAppearance = Appearance320
        UltraTreeNodeColumn92.DataType = GetType(Decimal)
        UltraTreeNodeColumn92.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn92.Key = "VM_MAP_ACC_A_10"
        UltraTreeNodeColumn92.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn92.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn92.Visible = False
        UltraTreeNodeColumn93.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn93.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance321.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(37, Byte), Integer))
        Appearance321.TextHAlignAsString = "Right"
        UltraTreeNodeColumn93.CellAppearance = Appearance321
        UltraTreeNodeColumn93.DataType = GetType(Decimal)
        UltraTreeNodeColumn93.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn93.Key = "VM_MAP_ACC_A_11"
        UltraTreeNodeColumn93.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn93.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn93.Visible = False
        UltraTreeNodeColumn94.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn94.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance322.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(37, Byte), Integer))
        Appearance322.TextHAlignAsString = "Right"
        UltraTreeNodeColumn94.CellAppearance = Appearance322
        UltraTreeNodeColumn94.DataType = GetType(Decimal)
        UltraTreeNodeColumn94.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn94.Key = "VM_MAP_ACC_A_12"
        UltraTreeNodeColumn94.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn94.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn94.Visible = False
        UltraTreeNodeColumn95.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn95.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance323.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(37, Byte), Integer))
        Appearance323.FontData.BoldAsString = "True"
        Appearance323.TextHAlignAsString = "Right"
        UltraTreeNodeColumn95.CellAppearance = Appearance323
        UltraTreeNodeColumn95.DataType = GetType(Decimal)
        UltraTreeNodeColumn95.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn95.Key = "VM_MAP_ACC_A_YTD"
        UltraTreeNodeColumn95.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn95.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn95.Text = "YTD Mapped"
        UltraTreeNodeColumn95.Visible = False
        UltraTreeNodeColumn96.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn96.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        UltraTreeNodeColumn96.DataType = GetType(String)
        UltraTreeNodeColumn96.Key = "EXCEL_ACCOUNT"
        UltraTreeNodeColumn96.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn96.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn96.Text = "Excel Mapped Account"
        UltraTreeNodeColumn96.Visible = False
        UltraTreeNodeColumn97.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn97.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance324.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance324.TextHAlignAsString = "Right"
        UltraTreeNodeColumn97.CellAppearance = Appearance324
        UltraTreeNodeColumn97.DataType = GetType(Decimal)
        UltraTreeNodeColumn97.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn97.Key = "EXCEL_1"
        UltraTreeNodeColumn97.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn97.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn97.Visible = False
        UltraTreeNodeColumn98.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn98.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance325.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance325.TextHAlignAsString = "Right"
        UltraTreeNodeColumn98.CellAppearance = Appearance325
        UltraTreeNodeColumn98.DataType = GetType(Decimal)
        UltraTreeNodeColumn98.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn98.Key = "EXCEL_2"
        UltraTreeNodeColumn98.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn98.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn98.Visible = False
        UltraTreeNodeColumn99.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn99.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance326.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance326.TextHAlignAsString = "Right"
        UltraTreeNodeColumn99.CellAppearance = Appearance326
        UltraTreeNodeColumn99.DataType = GetType(Decimal)
        UltraTreeNodeColumn99.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn99.Key = "EXCEL_3"
        UltraTreeNodeColumn99.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn99.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn99.Visible = False
        UltraTreeNodeColumn100.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn100.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance327.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance327.TextHAlignAsString = "Right"
        UltraTreeNodeColumn100.CellAppearance = Appearance327
        UltraTreeNodeColumn100.DataType = GetType(Decimal)
        UltraTreeNodeColumn100.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn100.Key = "EXCEL_4"
        UltraTreeNodeColumn100.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn100.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn100.Visible = False
        UltraTreeNodeColumn101.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn101.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance328.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance328.TextHAlignAsString = "Right"
        UltraTreeNodeColumn101.CellAppearance = Appearance328
        UltraTreeNodeColumn101.DataType = GetType(Decimal)
        UltraTreeNodeColumn101.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn101.Key = "EXCEL_5"
        UltraTreeNodeColumn101.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn101.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn101.Visible = False
        UltraTreeNodeColumn102.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn102.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance329.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance329.TextHAlignAsString = "Right"
        UltraTreeNodeColumn102.CellAppearance = Appearance329
        UltraTreeNodeColumn102.DataType = GetType(Decimal)
        UltraTreeNodeColumn102.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn102.Key = "EXCEL_6"
        UltraTreeNodeColumn102.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn102.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn102.Visible = False
        UltraTreeNodeColumn103.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn103.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance330.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance330.TextHAlignAsString = "Right"
        UltraTreeNodeColumn103.CellAppearance = Appearance330
        UltraTreeNodeColumn103.DataType = GetType(Decimal)
        UltraTreeNodeColumn103.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn103.Key = "EXCEL_7"
        UltraTreeNodeColumn103.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn103.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn103.Visible = False
        UltraTreeNodeColumn104.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn104.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance331.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance331.TextHAlignAsString = "Right"
        UltraTreeNodeColumn104.CellAppearance = Appearance331
        UltraTreeNodeColumn104.DataType = GetType(Decimal)
        UltraTreeNodeColumn104.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn104.Key = "EXCEL_8"
        UltraTreeNodeColumn104.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn104.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn104.Visible = False
        UltraTreeNodeColumn105.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn105.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance332.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance332.TextHAlignAsString = "Right"
        UltraTreeNodeColumn105.CellAppearance = Appearance332
        UltraTreeNodeColumn105.DataType = GetType(Decimal)
        UltraTreeNodeColumn105.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn105.Key = "EXCEL_9"
        UltraTreeNodeColumn105.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn105.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn105.Visible = False
        UltraTreeNodeColumn106.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn106.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance333.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance333.TextHAlignAsString = "Right"
        UltraTreeNodeColumn106.CellAppearance = Appearance333
        UltraTreeNodeColumn106.DataType = GetType(Decimal)
        UltraTreeNodeColumn106.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn106.Key = "EXCEL_10"
        UltraTreeNodeColumn106.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn106.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn106.Visible = False
        UltraTreeNodeColumn107.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn107.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance334.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance334.TextHAlignAsString = "Right"
        UltraTreeNodeColumn107.CellAppearance = Appearance334
        UltraTreeNodeColumn107.DataType = GetType(Decimal)
        UltraTreeNodeColumn107.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn107.Key = "EXCEL_11"
        UltraTreeNodeColumn107.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn107.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn107.Visible = False
        UltraTreeNodeColumn108.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn108.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance335.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance335.TextHAlignAsString = "Right"
        UltraTreeNodeColumn108.CellAppearance = Appearance335
        UltraTreeNodeColumn108.DataType = GetType(Decimal)
        UltraTreeNodeColumn108.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn108.Key = "EXCEL_12"
        UltraTreeNodeColumn108.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn108.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn108.Visible = False
        UltraTreeNodeColumn109.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn109.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance336.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance336.TextHAlignAsString = "Right"
        UltraTreeNodeColumn109.CellAppearance = Appearance336
        UltraTreeNodeColumn109.DataType = GetType(Decimal)
        UltraTreeNodeColumn109.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn109.Key = "EXCEL_YTD"
        UltraTreeNodeColumn109.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn109.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn109.Text = "YTD Excel"
        UltraTreeNodeColumn109.Visible = False
        UltraTreeNodeColumn110.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn110.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance337.BackColor = System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance337.TextHAlignAsString = "Right"
        UltraTreeNodeColumn110.CellAppearance = Appearance337
        UltraTreeNodeColumn110.DataType = GetType(Decimal)
        UltraTreeNodeColumn110.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn110.Key = "TotCons_1"
        UltraTreeNodeColumn110.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn110.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn110.Visible = False
        UltraTreeNodeColumn111.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn111.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance338.BackColor = System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance338.TextHAlignAsString = "Right"
        UltraTreeNodeColumn111.CellAppearance = Appearance338
        UltraTreeNodeColumn111.DataType = GetType(Decimal)
        UltraTreeNodeColumn111.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn111.Key = "TotCons_2"
        UltraTreeNodeColumn111.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn111.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn111.Visible = False
        UltraTreeNodeColumn112.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn112.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance339.BackColor = System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance339.TextHAlignAsString = "Right"
        UltraTreeNodeColumn112.CellAppearance = Appearance339
        UltraTreeNodeColumn112.DataType = GetType(Decimal)
        UltraTreeNodeColumn112.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn112.Key = "TotCons_3"
        UltraTreeNodeColumn112.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn112.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn112.Visible = False
        UltraTreeNodeColumn113.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn113.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance340.BackColor = System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance340.TextHAlignAsString = "Right"
        UltraTreeNodeColumn113.CellAppearance = Appearance340
        UltraTreeNodeColumn113.DataType = GetType(Decimal)
        UltraTreeNodeColumn113.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn113.Key = "TotCons_4"
        UltraTreeNodeColumn113.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn113.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn113.Visible = False
        UltraTreeNodeColumn114.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn114.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance341.BackColor = System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance341.TextHAlignAsString = "Right"
        UltraTreeNodeColumn114.CellAppearance = Appearance341
        UltraTreeNodeColumn114.DataType = GetType(Decimal)
        UltraTreeNodeColumn114.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn114.Key = "TotCons_5"
        UltraTreeNodeColumn114.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn114.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn114.Visible = False
        UltraTreeNodeColumn115.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn115.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance342.BackColor = System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance342.TextHAlignAsString = "Right"
        UltraTreeNodeColumn115.CellAppearance = Appearance342
        UltraTreeNodeColumn115.DataType = GetType(Decimal)
        UltraTreeNodeColumn115.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn115.Key = "TotCons_6"
        UltraTreeNodeColumn115.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn115.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn115.Visible = False
        UltraTreeNodeColumn116.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn116.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance343.BackColor = System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance343.TextHAlignAsString = "Right"
        UltraTreeNodeColumn116.CellAppearance = Appearance343
        UltraTreeNodeColumn116.DataType = GetType(Decimal)
        UltraTreeNodeColumn116.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn116.Key = "TotCons_7"
        UltraTreeNodeColumn116.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn116.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn116.Visible = False
        UltraTreeNodeColumn117.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn117.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance344.BackColor = System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance344.TextHAlignAsString = "Right"
        UltraTreeNodeColumn117.CellAppearance = Appearance344
        UltraTreeNodeColumn117.DataType = GetType(Decimal)
        UltraTreeNodeColumn117.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn117.Key = "TotCons_8"
        UltraTreeNodeColumn117.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn117.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn117.Visible = False
        UltraTreeNodeColumn118.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn118.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance345.BackColor = System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance345.TextHAlignAsString = "Right"
        UltraTreeNodeColumn118.CellAppearance = Appearance345
        UltraTreeNodeColumn118.DataType = GetType(Decimal)
        UltraTreeNodeColumn118.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn118.Key = "TotCons_9"
        UltraTreeNodeColumn118.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn118.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn118.Visible = False
        UltraTreeNodeColumn119.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn119.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance346.BackColor = System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance346.TextHAlignAsString = "Right"
        UltraTreeNodeColumn119.CellAppearance = Appearance346
        UltraTreeNodeColumn119.DataType = GetType(Decimal)
        UltraTreeNodeColumn119.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn119.Key = "TotCons_10"
        UltraTreeNodeColumn119.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn119.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn119.Visible = False
        UltraTreeNodeColumn120.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn120.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance347.BackColor = System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance347.TextHAlignAsString = "Right"
        UltraTreeNodeColumn120.CellAppearance = Appearance347
        UltraTreeNodeColumn120.DataType = GetType(Decimal)
        UltraTreeNodeColumn120.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn120.Key = "TotCons_11"
        UltraTreeNodeColumn120.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn120.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn120.Visible = False
        UltraTreeNodeColumn121.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn121.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance348.BackColor = System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance348.TextHAlignAsString = "Right"
        UltraTreeNodeColumn121.CellAppearance = Appearance348
        UltraTreeNodeColumn121.DataType = GetType(Decimal)
        UltraTreeNodeColumn121.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn121.Key = "TotCons_12"
        UltraTreeNodeColumn121.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn121.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn121.Visible = False
        UltraTreeNodeColumn122.AllowMoving = Infragistics.Win.Layout.GridBagLayoutAllowMoving.AllowWithinGroup
        UltraTreeNodeColumn122.ButtonDisplayStyle = Infragistics.Win.UltraWinTree.ButtonDisplayStyle.Always
        Appearance349.BackColor = System.Drawing.Color.FromArgb(CType(CType(108, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(193, Byte), Integer))
        Appearance349.FontData.BoldAsString = "True"
        Appearance349.TextHAlignAsString = "Right"
        UltraTreeNodeColumn122.CellAppearance = Appearance349
        UltraTreeNodeColumn122.DataType = GetType(Decimal)
        UltraTreeNodeColumn122.Format = "#,##0;(#,##0)"
        UltraTreeNodeColumn122.Key = "TotCons_YTD"
        UltraTreeNodeColumn122.LayoutInfo.SpanX = 1
        UltraTreeNodeColumn122.LayoutInfo.SpanY = 1
        UltraTreeNodeColumn122.Text = "YTD Consolidated"
        UltraTreeNodeColumn122.Visible = False
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn1)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn2)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn3)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn4)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn5)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn6)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn7)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn8)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn9)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn10)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn11)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn12)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn13)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn14)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn15)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn16)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn17)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn18)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn19)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn20)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn21)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn22)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn23)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn24)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn25)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn26)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn27)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn28)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn29)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn30)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn31)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn32)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn33)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn34)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn35)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn36)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn37)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn38)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn39)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn40)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn41)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn42)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn43)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn44)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn45)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn46)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn47)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn48)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn49)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn50)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn51)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn52)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn53)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn54)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn55)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn56)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn57)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn58)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn59)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn60)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn61)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn62)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn63)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn64)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn65)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn66)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn67)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn68)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn69)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn70)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn71)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn72)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn73)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn74)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn75)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn76)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn77)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn78)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn79)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn80)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn81)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn82)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn83)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn84)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn85)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn86)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn87)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn88)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn89)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn90)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn91)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn92)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn93)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn94)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn95)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn96)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn97)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn98)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn99)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn100)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn101)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn102)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn103)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn104)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn105)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn106)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn107)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn108)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn109)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn110)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn111)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn112)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn113)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn114)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn115)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn116)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn117)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn118)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn119)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn120)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn121)
        UltraTreeColumnSet2.Columns.Add(UltraTreeNodeColumn122)
        UltraTreeColumnSet2.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.CUSTOM_TREE.ColumnSettings.RootColumnSet = UltraTreeColumnSet2
        Me.CUSTOM_TREE.Company_Name = Nothing
        Me.CUSTOM_TREE.ContextMenuStrip = Me.ContextMenuStrip1
        Me.CUSTOM_TREE.CurrencyId = Nothing
        Me.CUSTOM_TREE.CutOffMonth = 0
        Me.CUSTOM_TREE.CutOffMonthCaption = Nothing
        Me.CUSTOM_TREE.DecimalPlaces = 0
        Me.CUSTOM_TREE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CUSTOM_TREE.EnableExcelConsolidation = False
        Me.CUSTOM_TREE.EnableVerticalAnalysis = False
        Me.CUSTOM_TREE.EnableVisualConsolidation = False
        Me.CUSTOM_TREE.EntityId = Nothing
        Me.CUSTOM_TREE.ImagePadding = 1
        Me.CUSTOM_TREE.Location = New System.Drawing.Point(0, 32)
        Me.CUSTOM_TREE.MappedDatabaseFriendlyName = Nothing
        Me.CUSTOM_TREE.Name = "CUSTOM_TREE"
        Me.CUSTOM_TREE.oTorsatraFinancialReport = CType(resources.GetObject("CUSTOM_TREE.oTorsatraFinancialReport"), BravoBex.FinBoard.TorsatraFinancialReport)
        Override2.AllowCopy = Infragistics.Win.DefaultableBoolean.[True]
        Override2.AllowCut = Infragistics.Win.DefaultableBoolean.[False]
        Override2.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Override2.AllowPaste = Infragistics.Win.DefaultableBoolean.[False]
        Override2.CellClickAction = CType(1, Infragistics.Win.UltraWinTree.CellClickAction)
        Override2.SelectionType = Infragistics.Win.UltraWinTree.SelectType.[Single]
        Override2.Sort = Infragistics.Win.UltraWinTree.SortType.Descending
        Me.CUSTOM_TREE.Override = Override2
        Me.CUSTOM_TREE.SelectedSitesStringForInClauseSql = Nothing
        Me.CUSTOM_TREE.SettingsKey = "UC_CustomTree.CUSTOM_T99"
        Me.CUSTOM_TREE.ShowBudget = False
        Me.CUSTOM_TREE.ShowCharts = False
        Me.CUSTOM_TREE.ShowGridLines = True
        Me.CUSTOM_TREE.ShownPeriods = Nothing
        Me.CUSTOM_TREE.ShowPriorYearBalances = False
        Me.CUSTOM_TREE.Size = New System.Drawing.Size(943, 328)
        Me.CUSTOM_TREE.TabIndex = 3
        Me.CUSTOM_TREE.TreeType = MyTree.TreeTypeEnum.IncomeStatementTree
        Me.CUSTOM_TREE.UseAppStyling = False
        Me.CUSTOM_TREE.ViewStyle = Infragistics.Win.UltraWinTree.ViewStyle.OutlookExpress
        Me.CUSTOM_TREE.Year = 0
        '
        'UC_CustomTree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CUSTOM_TREE)
        Me.Controls.Add(Me.UltraSplitter1)
        Me.Controls.Add(Me.PanelChart)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "UC_CustomTree"
        Me.Size = New System.Drawing.Size(943, 512)
        CType(Me.TbFind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.PanelChart.ResumeLayout(False)
        CType(Me.CUSTOM_TREE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
