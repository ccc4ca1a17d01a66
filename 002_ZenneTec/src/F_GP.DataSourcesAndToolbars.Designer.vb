Partial Class F_GP
    Inherits System.Windows.Forms.Form

    Friend WithEvents DsGP As ZenneTec.DsGP
    Friend WithEvents GP_1BindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GP_2BindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CURRENCYBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DW_GROSS_PROFITBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ACCOUNT_PERIODBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DW_GROSS_PROFIT_SUMMARYBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents ultraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Private WithEvents _frmOutlookCRM1_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
End Class
