' Edits the extended query definitions held in AppSettings.ExtendedQueries: a grid lists them,
' text boxes bind to the same list for description and dates, and a SQL editor shows the active
' row's query. Loading sets up two value lists. One is a fixed module list built from the
' AppModule enum. The other is a lookup-column list, refilled from a module's data table or tree
' columns whenever the module changes or a row activates. Editor text reaches the list only
' through CaptureQueryChanges, which runs before a row loses focus and before saving.
Imports System.IO
Imports System.Windows.Automation.Peers
Imports BravoBex
Imports TorroRo
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree

Public Class FLogicExtender

  Private Sub FLogicExtender_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Try
      oChiv.TE("Open Logic Extender Configuration")
      Me.DGV_LOGIC_DEF.DataSource = AppSettings.ExtendedQueries
      InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_LOGIC_DEF, True)

      ' setup lookupcolumnname
      Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists.Clear()
      Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists.Add("LookUpColumnNameList")
      Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").DisplayStyle = Infragistics.Win.ValueListDisplayStyle.DisplayTextOnly
      ' The lookup list starts empty here; PopulateLookupColumnNames fills it for each row.
      Me.DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("LookUpColumnName").ValueList = Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList")

      Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists.Add("ModuleList")
      Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists("ModuleList").DisplayStyle = Infragistics.Win.ValueListDisplayStyle.DisplayTextOnly
      ' Each enum value is stored as the item's data value with its description as display text,
      ' and DisplayTextOnly shows only the description.
      For Each oEnumValue In [Enum].GetValues(GetType(Settings_Bdi.AppModule))
        Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists("ModuleList").ValueListItems.Add(oEnumValue, GetDescription(oEnumValue))
      Next
      ' Later code reads this column's Text, which is the description, so the Case labels in
      ' PopulateLookupColumnNames must match enum descriptions rather than enum names.
      Me.DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("Module").ValueList = Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists("ModuleList")
      ' DropDownList limits the cell to the listed modules.
      Me.DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("Module").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList

      Me.TbDescription.DataBindings.Clear()
      Me.TbDescription.DataBindings.Add("Text", AppSettings.ExtendedQueries, "QueryDescripton")
      Me.TbCreatedDate.DataBindings.Clear()
      ' Formatting is enabled with "g", so the date shows as general date plus short time, and
      ' OnValidation writes it back when the box validates.
      Me.TbCreatedDate.DataBindings.Add("Text", AppSettings.ExtendedQueries, "CreatedDate", True, DataSourceUpdateMode.OnValidation, Nothing, "g")
      Me.TbLastUpdate.DataBindings.Clear()
      Me.TbLastUpdate.DataBindings.Add("Text", AppSettings.ExtendedQueries, "LastUpdated", True, DataSourceUpdateMode.OnValidation, Nothing, "g")

    Catch ex As Exception
      MsgBox("Error while staring logic expander " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
    End Try
  End Sub

  Private Sub DGV_LOGIC_DEF_AfterCellListCloseUp(sender As Object, e As CellEventArgs) Handles DGV_LOGIC_DEF.AfterCellListCloseUp
    Try
      ' Only closing the Module dropdown rebuilds the lookup list; closing the LookUpColumnName
      ' dropdown leaves it alone.
      If e.Cell.Column.Key = "Module" Then
        PopulateLookupColumnNames(Me.DGV_LOGIC_DEF.ActiveRow.Cells("Module").Text)
      End If
    Catch ex As Exception
      MsgBox("Error while populating lookup column names " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
    End Try
  End Sub

  Private Sub DGV_LOGIC_DEF_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_LOGIC_DEF.AfterRowActivate
    Try
      ' An empty module text reaches Case "" and leaves the lookup list empty without a message.
      If Not IsNothing(Me.DGV_LOGIC_DEF.ActiveRow.Cells("Module").Text) Then
        PopulateLookupColumnNames(Me.DGV_LOGIC_DEF.ActiveRow.Cells("Module").Text)
      End If
      If Not IsNothing(Me.DGV_LOGIC_DEF.ActiveRow.Cells("Query").Text) Then
        ' InitializeText replaces the whole editor content with the newly active row's query.
        UC_SqlEditor1.xamSyntaxEditor1.Document.InitializeText(Me.DGV_LOGIC_DEF.ActiveRow.Cells("Query").Text)
      End If
    Catch ex As Exception
      MsgBox("Error while selecting row" + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
    End Try
  End Sub


  ''' <summary>
  ''' This stores the editor text in the outgoing row before AfterRowActivate loads the next row's
  ''' query; without it, edits are lost when switching rows.
  ''' </summary>
  Private Sub DGV_LOGIC_DEF_BeforeRowDeactivate(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles DGV_LOGIC_DEF.BeforeRowDeactivate
    CaptureQueryChanges()
  End Sub

#Region "Helper functions"



  Private Sub PopulateLookupColumnNames(oModule As String)
    Try
      'populate the columns based on the module name 
      Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ResetValueListItems()

      Select Case oModule
        Case "Inventory"
          ' The typed table is created only to read its column names; it holds no rows.
          Dim IvTable As New DsInventory.T_INV_BACKDATEDDataTable
          For Each oColumn As DataColumn In IvTable.Columns
            Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(oColumn.ColumnName, oColumn.ColumnName)
          Next
        Case "WIP"
          Dim wipTable As New DsWIP.WIP_CALCDataTable
          For Each oColumn As DataColumn In wipTable.Columns
            Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(oColumn.ColumnName, oColumn.ColumnName)
          Next
        Case "WIP Details"
          Dim trxDetailsTable As New DsWIP.TRX_DETAILSDataTable
          For Each oColumn As DataColumn In trxDetailsTable.Columns
            Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(oColumn.ColumnName, oColumn.ColumnName)
          Next
        Case "Inventory Drill-down"
          Dim trxDetailsTable As New DsInventory.INVENTORY_TRANS_DETAILSDataTable
          For Each oColumn As DataColumn In trxDetailsTable.Columns
            Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(oColumn.ColumnName, oColumn.ColumnName)
          Next
        Case "Backward Tree"
          ' The control is built only to read its tree's root column set, and Using disposes it
          ' afterwards.
          Using oTreeControl As New UC_BackwardTree()
            Dim oTree = oTreeControl.TREE
            ' Columns with these keys are left out of the lookup choices.
            Dim oHiddenFields = {"NodeType", "NodeTypeStr", "VisibleText", "IsTraceablePart", "IsCoProduct", "CO_LINE_NO_STG", "Id", "ParentId", "oLevel"}
            For Each oColumn In oTree.ColumnSettings.RootColumnSet.Columns
              If oHiddenFields.Contains(oColumn.Key) = False Then
                Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(oColumn.Key, oColumn.Key)
              End If
            Next
          End Using
        Case "Forward Tree"
          Using oTreeForm As New FTraceTree()
            Dim oTree = oTreeForm.TREE_FORWARD
            Dim oHiddenFields = {"NodeTypeStr", "oWO_DESIRED_QTY", "oWO_RECEIVED_QTY", "oWO_STATUS", "oPartDescription", "oDate", "oQty", "oTraceQty", "oTrx_Description", "oOrderInfo"}
            For Each oColumn In oTree.ColumnSettings.RootColumnSet.Columns
              If oHiddenFields.Contains(oColumn.Key) = False Then
                Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(oColumn.Key, oColumn.Key)
              End If
            Next
          End Using
        Case ""
          ' A row with no module yet offers no columns.
        Case Else
          ' A module description with no Case here shows this message, and the lookup list stays
          ' empty.
          MsgBox("Logic Extender Not implemented for the selected module.", MsgBoxStyle.Information)
      End Select
    Catch ex As Exception
      MsgBox("Error while populating lookup column names " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
    End Try
  End Sub

  Private Sub CaptureQueryChanges()
    Try
      If Not IsNothing(Me.DGV_LOGIC_DEF.ActiveRow) Then
        If Not IsNothing(UC_SqlEditor1.xamSyntaxEditor1.Document) Then
          Dim oStream As New MemoryStream()
          ' Save leaves the stream positioned at its end.
          UC_SqlEditor1.xamSyntaxEditor1.Document.Save(oStream)
          ' Rewinding makes ReadToEnd return the saved text instead of an empty string.
          oStream.Position = 0
          Dim xStreamReader As StreamReader
          xStreamReader = New StreamReader(oStream)
          Me.DGV_LOGIC_DEF.ActiveRow.Cells("Query").Value = xStreamReader.ReadToEnd()
        End If
      End If
    Catch ex As Exception
      MsgBox("Error while changing query." + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
    End Try
  End Sub

#End Region

  Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
    Try
      ' Capturing first puts the editor's current text into the active row before the settings are
      ' saved.
      CaptureQueryChanges()
      SaveAppSettingsChanges(True, True)
    Catch ex As Exception
      MsgBox("Error while saving changes " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
    End Try
  End Sub

  Private Sub BtnAddNew_Click(sender As Object, e As EventArgs) Handles BtnAddNew.Click
    ' A new row has no module yet, so the previous row's columns are cleared from the lookup list.
    Me.DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ResetValueListItems()
    Me.DGV_LOGIC_DEF.DisplayLayout.Bands(0).AddNew()
  End Sub

  Private Sub BtnDeleteSelected_Click(sender As Object, e As EventArgs) Handles BtnDeleteSelected.Click
    Try
      ' With no active row, the click does nothing.
      If Not IsNothing(Me.DGV_LOGIC_DEF.ActiveRow) Then
        Me.DGV_LOGIC_DEF.ActiveRow.Delete()
      End If
    Catch ex As Exception

    End Try
  End Sub

End Class
