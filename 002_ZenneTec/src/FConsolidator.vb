' Hosts a tabbed editor for consolidation account mapping definitions, with one tab per definition
' holding either a visual account mapper or an Excel mapper user control. On load, the definitions
' are read from the mapping file into one shared collection, and each one gets a tab through
' CREATE_OR_SHOW_ACCOUNT_MAPPER, ordered by their string form. Toolbar clicks add a new mapping,
' or save or delete the active tab's mapping. Save and delete find the tab's mapper by its fixed
' control name and write the collection back to file. Tabs are keyed by each mapping's friendly
' name, so saving keeps names unique across the collection.
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading
Imports ElmeLia
Imports BMScommon
Imports TORSATRAFinHelperCommon.ReportBuilderCore.Serialization
Imports TORSATRAFinHelperCommon.ReportBuilderCore.Serialization.Consolidations
Imports TorroRo.Common

Public Class FConsolidator
    Private oCSTRING_SYSADM_CONSOLIDATOR_MASTER As String
    Private oCSTRING_SYSADM_CONSOLIDATOR_SECONDARY As String
    Private oDB_VERSION As Integer = 0

    ''' <summary>
    ''' Holds every saved mapping definition. The add, save and delete paths all check or change
    ''' this list before calling SaveToFile, and a new mapping only joins it on Save, after its tab
    ''' already exists.
    ''' </summary>
    Private oDbMappingDefenitionCollection As MappingDefenitionCollection

    Private Sub FConsolidator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Removes the title-bar close, maximize and minimize buttons from the form.
            Me.ControlBox = False
            Me.MaximizeBox = False
            Me.MinimizeBox = False

            ' The collection must exist before LOAD_MAPPING_DEFINITIONS runs, since every later
            ' handler reads it.
            oDbMappingDefenitionCollection = New MappingDefenitionCollection()

            LOAD_MAPPING_DEFINITIONS()
        Catch ex As Exception
            MsgBox("Error while opening the tree builder window." & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub FConsolidator_Closing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only application settings are persisted on close; mapping definitions are written only
        ' through the Save and Delete tools.
        My.Settings.Save()
    End Sub

    Private Sub LOAD_MAPPING_DEFINITIONS()
        Try
            ' With no mapping file there is nothing to load, and the form opens with no tabs.
            If Not My.Computer.FileSystem.FileExists(oCONSOLIDATOR_MAPP_FILE_WITH_PATH) Then Exit Sub

            oDbMappingDefenitionCollection.LoadFromFile()

            If oDbMappingDefenitionCollection.MappingDefinitionsList.Count = 0 Then Exit Sub

            ' Sorting by ToString fixes the tab order. Two definitions with the same friendly name
            ' would leave only the later one's tab, because tabs are keyed by that name.
            For Each oDbMappingDefinition In
                From x In oDbMappingDefenitionCollection.MappingDefinitionsList
                Order By x.ToString()
                CREATE_OR_SHOW_ACCOUNT_MAPPER(oDbMappingDefinition)
            Next
        Catch ex As Exception
            MsgBox("Error while loading consolidation account mappings " & vbNewLine & ex.Message, vbCritical + vbOKOnly, "TORSATRA365")
        End Try
    End Sub

    Private Sub AddVisualMapping()
        Try
            ' Only one Visual mapping is allowed, counted among the definitions in the collection.
            ' A new one joins the collection only on Save, so clicking Add again before saving
            ' rebuilds the same placeholder tab "X" rather than adding a second tab.
            Dim oListOfVisualMappings = oDbMappingDefenitionCollection.MappingDefinitionsList.FindAll(Function(x) x.MappingType = MappingDefiniton.MappingTypeEnum.Visual)

            If oListOfVisualMappings.Count >= 1 Then
                MsgBox("You already reached the max number of Visual mappings allowed.", vbInformation + vbOKOnly, "TORSATRA365")
                Exit Sub
            End If

            Dim oNewDbAcctMapper As MappingDefiniton = New MappingDefiniton()
            oNewDbAcctMapper.MappingType = MappingDefiniton.MappingTypeEnum.Visual
            ' "X" is a placeholder name and tab key; Save re-keys the tab once the user has
            ' renamed the mapping.
            oNewDbAcctMapper.MappedFriendlyName = "X"

            CREATE_OR_SHOW_ACCOUNT_MAPPER(oNewDbAcctMapper)
        Catch ex As Exception
            MsgBox("Error while adding new Visual Mapping " & vbNewLine & ex.Message, vbCritical + vbOKOnly, "TORSATRA365")
        End Try
    End Sub

    Private Sub AddExcelMapping()
        Try
            ' Applies the same one-per-type limit as for Visual mappings, counting Excel
            ' definitions only.
            Dim oListOfExcelMappings = oDbMappingDefenitionCollection.MappingDefinitionsList.FindAll(Function(x) x.MappingType = MappingDefiniton.MappingTypeEnum.Excel)

            If oListOfExcelMappings.Count >= 1 Then
                MsgBox("You already reached the max number of Excel mappings allowed.", vbInformation + vbOKOnly, "TORSATRA365")
                Exit Sub
            End If

            Dim oNewDbAcctMapper As MappingDefiniton = New MappingDefiniton()
            oNewDbAcctMapper.MappingType = MappingDefiniton.MappingTypeEnum.Excel
            oNewDbAcctMapper.MappedFriendlyName = "X"

            CREATE_OR_SHOW_ACCOUNT_MAPPER(oNewDbAcctMapper)
        Catch ex As Exception
            MsgBox("Error while adding excel mapping " & vbNewLine & ex.Message, vbCritical + vbOKOnly, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the mapper control that matches the definition's type, binds it to that definition
    ''' object and shows it in a tab keyed and titled by its friendly name, replacing any tab with
    ''' that key.
    ''' </summary>
    Private Sub CREATE_OR_SHOW_ACCOUNT_MAPPER(ByRef oDbMappingDefinition As MappingDefiniton)
        Dim bTabUpdating As Boolean = False
        Try
            ' The tab control is hidden and repainted while the new tab is built; the sleeps give
            ' that repaint time before the work starts.
            TAB_CONTROL.Visible = False
            TAB_CONTROL.Hide()
            Thread.Sleep(100)
            TAB_CONTROL.Refresh()
            Thread.Sleep(100)

            ' Declared as Object so that either mapper type fits, and Dock is reached by late
            ' binding. A type other than Visual or Excel leaves it Nothing, so the Dock assignment
            ' throws and the catch reports it.
            Dim oNewMapper As Object = Nothing
            Select Case oDbMappingDefinition.MappingType
                Case MappingDefiniton.MappingTypeEnum.Visual
                    oNewMapper = New UC_AccountMapper()
                    ' The fixed name UC_Mapper is how SAVE_MAPPING_DEFINITIONS and
                    ' DeleteSelectedMapping find this control in the tab page's Controls.
                    CType(oNewMapper, UC_AccountMapper).Name = "UC_Mapper"
                    ' The control gets the same definition instance that is held in the
                    ' collection, so updating it from the UI changes that entry directly.
                    CType(oNewMapper, UC_AccountMapper).oCurrentMappingDefinition = oDbMappingDefinition
                    CType(oNewMapper, UC_AccountMapper).UpdateUIFromMappingDefiniton()
                Case MappingDefiniton.MappingTypeEnum.Excel
                    oNewMapper = New UC_ExcelMapper()
                    CType(oNewMapper, UC_ExcelMapper).Name = "UC_Mapper"
                    CType(oNewMapper, UC_ExcelMapper).oCurrentMappingDefinition = oDbMappingDefinition
                    CType(oNewMapper, UC_ExcelMapper).UpdateUIFromMappingDefinitonAndLoadExcelFile()
            End Select

            ' An existing tab with the same key is removed first, so showing a definition again
            ' replaces its tab instead of adding a duplicate key.
            If TAB_CONTROL.Tabs.Exists(oDbMappingDefinition.MappedFriendlyName) Then
                TAB_CONTROL.Tabs.Remove(TAB_CONTROL.Tabs.Item(oDbMappingDefinition.MappedFriendlyName))
            End If
            Dim oTabCollection = TAB_CONTROL.Tabs
            TAB_CONTROL.BeginUpdate()
            ' Records that BeginUpdate is pending, so the catch calls EndUpdate only when it is
            ' owed and the control does not stay frozen after an error.
            bTabUpdating = True

            Dim oNewTab = oTabCollection.Add()
            oNewTab.Key = oDbMappingDefinition.MappedFriendlyName
            oNewTab.Text = oDbMappingDefinition.MappedFriendlyName

            oNewMapper.Dock = DockStyle.Fill
            oNewTab.TabPage.Controls.Add(oNewMapper)

            TAB_CONTROL.SelectedTab = oNewTab

            TAB_CONTROL.EndUpdate()
            bTabUpdating = False

            TAB_CONTROL.Visible = True
            TAB_CONTROL.Show()
        Catch ex As Exception
            ' Whatever failed, the tab area is shown again so the form is not left with it hidden.
            If bTabUpdating Then TAB_CONTROL.EndUpdate()
            TAB_CONTROL.Visible = True
            TAB_CONTROL.Show()
            MsgBox("Error while building/showing Account Mapper " & vbNewLine & ex.Message, vbCritical + vbOKOnly, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the active tab's UI back into its definition. If the mapping is well defined, it adds
    ''' the definition to the collection when new, saves the collection and re-keys the tab to the
    ''' possibly changed name; an incomplete mapping is left unsaved with no message.
    ''' </summary>
    Private Sub SAVE_MAPPING_DEFINITIONS()
        Try
            If IsNothing(TAB_CONTROL.ActiveTab) Then Exit Sub

            ' TryCast yields Nothing when the tab holds an Excel mapper, so for a given tab only
            ' one of the two blocks below does any work.
            Dim oMapper = TryCast(TAB_CONTROL.ActiveTab.TabPage.Controls.Item("UC_Mapper"), UC_AccountMapper)
            If Not IsNothing(oMapper) Then
                oMapper.UpdateMappingDefinitonFromUI()
                If oMapper.oCurrentMappingDefinition.IsMappingWellDefined Then
                    ' Names must be unique because they are tab keys. Example: a saved "Sales"
                    ' exists and the new tab "X" is renamed "Sales"; Exists matches that other
                    ' object, and the throw goes to the catch.
                    If oDbMappingDefenitionCollection.MappingDefinitionsList.Exists(Function(x) x IsNot oMapper.oCurrentMappingDefinition AndAlso x.MappedFriendlyName = oMapper.oCurrentMappingDefinition.MappedFriendlyName) Then
                        Throw New InvalidOperationException("A mapping with this name already exists.")
                    End If
                    ' Finding no entry with this name means the definition is new. An edited
                    ' definition is already in the list as this same object, and the check above
                    ' makes it the only match.
                    If oDbMappingDefenitionCollection.MappingDefinitionsList.FindAll(Function(x) x.MappedFriendlyName = oMapper.oCurrentMappingDefinition.MappedFriendlyName).Count = 0 Then
                        oDbMappingDefenitionCollection.MappingDefinitionsList.Add(oMapper.oCurrentMappingDefinition)
                    End If
                    oDbMappingDefenitionCollection.SaveToFile()
                    ' Text and Key follow the new name, so a later CREATE_OR_SHOW_ACCOUNT_MAPPER
                    ' call for this definition finds and replaces this tab.
                    TAB_CONTROL.ActiveTab.Text = oMapper.oCurrentMappingDefinition.MappedFriendlyName
                    TAB_CONTROL.ActiveTab.Key = oMapper.oCurrentMappingDefinition.MappedFriendlyName
                    MsgBox("Account Mapping " & oMapper.oCurrentMappingDefinition.MappedFriendlyName & " saved.", vbInformation + vbOKOnly, "TORSATRA365")
                End If
            End If

            Dim oExcelMapper = TryCast(TAB_CONTROL.ActiveTab.TabPage.Controls.Item("UC_Mapper"), UC_ExcelMapper)
            If Not IsNothing(oExcelMapper) Then
                ' This call runs before the well-defined check, so whatever it does happens even
                ' when the definition then is not saved.
                oExcelMapper.UpdateMappingDefinitonFromUIAndSaveExcelFile()
                If oExcelMapper.oCurrentMappingDefinition.IsMappingWellDefined Then
                    If oDbMappingDefenitionCollection.MappingDefinitionsList.Exists(Function(x) x IsNot oExcelMapper.oCurrentMappingDefinition AndAlso x.MappedFriendlyName = oExcelMapper.oCurrentMappingDefinition.MappedFriendlyName) Then
                        Throw New InvalidOperationException("A mapping with this name already exists.")
                    End If
                    If oDbMappingDefenitionCollection.MappingDefinitionsList.FindAll(Function(x) x.MappedFriendlyName = oExcelMapper.oCurrentMappingDefinition.MappedFriendlyName).Count = 0 Then
                        oDbMappingDefenitionCollection.MappingDefinitionsList.Add(oExcelMapper.oCurrentMappingDefinition)
                    End If
                    oDbMappingDefenitionCollection.SaveToFile()
                    TAB_CONTROL.ActiveTab.Text = oExcelMapper.oCurrentMappingDefinition.MappedFriendlyName
                    TAB_CONTROL.ActiveTab.Key = oExcelMapper.oCurrentMappingDefinition.MappedFriendlyName
                    MsgBox("Excel Mapping " & oExcelMapper.oCurrentMappingDefinition.MappedFriendlyName & " saved.", vbInformation + vbOKOnly, "TORSATRA365")
                End If
            End If
        Catch ex As Exception
            ' The duplicate-name case is recognised by matching the message text thrown above, so
            ' that text and this check must stay in step.
            If ex.Message.ToString.Contains("already exists") Then
                MsgBox("There is already an Account Mapping with the same name." & vbNewLine &
                       "Please change it and try again.", vbCritical + vbOKOnly, "TORSATRA365")
            Else
                MsgBox("Error while saving account mappings." & vbNewLine & ex.Message, vbCritical + vbOKOnly, "TORSATRA365")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Removes the active tab's mapping. A definition in the collection is deleted from it and from
    ''' the file after confirmation; one never added to the collection just has its tab closed,
    ''' without asking.
    ''' </summary>
    Private Sub DeleteSelectedMapping()
        Try
            If IsNothing(TAB_CONTROL.ActiveTab) Then Exit Sub

            Dim oMapper = TryCast(TAB_CONTROL.ActiveTab.TabPage.Controls.Item("UC_Mapper"), UC_AccountMapper)
            If Not IsNothing(oMapper) Then
                If oDbMappingDefenitionCollection.MappingDefinitionsList.Contains(oMapper.oCurrentMappingDefinition) Then
                    ' Button2 makes No the default, so pressing Enter keeps the mapping.
                    If MessageBox.Show("Do you really want to delete Account Mapping " & oMapper.oCurrentMappingDefinition.MappedFriendlyName & "?",
                                       "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                        oDbMappingDefenitionCollection.MappingDefinitionsList.Remove(oMapper.oCurrentMappingDefinition)
                        oDbMappingDefenitionCollection.SaveToFile()
                        TAB_CONTROL.Tabs.Remove(TAB_CONTROL.ActiveTab)
                        MsgBox("Account Mapping " & oMapper.oCurrentMappingDefinition.MappedFriendlyName & " was deleted.",
                               vbInformation + vbOKOnly, "TORSATRA365")
                    End If
                Else
                    TAB_CONTROL.Tabs.Remove(TAB_CONTROL.ActiveTab)
                End If
                ' Removing the tab makes another tab active. Without this exit, the Excel lookup
                ' below could act on that other tab.
                Exit Sub
            End If

            Dim oExcelMapper = TryCast(TAB_CONTROL.ActiveTab.TabPage.Controls.Item("UC_Mapper"), UC_ExcelMapper)
            If Not IsNothing(oExcelMapper) Then
                If oDbMappingDefenitionCollection.MappingDefinitionsList.Contains(oExcelMapper.oCurrentMappingDefinition) Then
                    If MessageBox.Show("Do you really want to delete Excel Mapping " & oExcelMapper.oCurrentMappingDefinition.MappedFriendlyName & "?",
                                       "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                        oDbMappingDefenitionCollection.MappingDefinitionsList.Remove(oExcelMapper.oCurrentMappingDefinition)
                        oDbMappingDefenitionCollection.SaveToFile()
                        TAB_CONTROL.Tabs.Remove(TAB_CONTROL.ActiveTab)
                        MsgBox("Excel Mapping " & oExcelMapper.oCurrentMappingDefinition.MappedFriendlyName & " was deleted.",
                               vbInformation + vbOKOnly, "TORSATRA365")
                    End If
                Else
                    TAB_CONTROL.Tabs.Remove(TAB_CONTROL.ActiveTab)
                End If
            End If
        Catch ex As Exception
            MsgBox("Error while deleting account mappings." & vbNewLine & ex.Message, vbCritical + vbOKOnly, "TORSATRA365")
        End Try
    End Sub

    Private Sub ultraToolbarsManager1_ToolClick(sender As Object, e As ToolClickEventArgs) Handles ultraToolbarsManager1.ToolClick
        ' Tool keys are matched as literal strings and must equal the keys set on the toolbar's
        ' tools.
        Select Case e.Tool.Key
            Case "Save"
                SAVE_MAPPING_DEFINITIONS()
            Case "Add Visual Mapping"
                AddVisualMapping()
            Case "Add Excel Mapping"
                AddExcelMapping()
            Case "Delete Selected Mapping"
                DeleteSelectedMapping()
        End Select
    End Sub

    Private Sub LBL_appStylistRuntime_Click(sender As Object, e As EventArgs)
        ' Opens the Infragistics runtime styling editor over this form.
        AppStylistRuntime1.ShowRuntimeApplicationStylingEditor(Me, "Application Stylist")
    End Sub

    Private Sub DGV_ACCOUNT_MAPPER_DragEnter(sender As Object, e As DragEventArgs)
        ' Any drag entering the grid is offered as a copy, whatever its data format.
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub DGV_ACCOUNT_MAPPER_DragDrop(sender As Object, e As DragEventArgs)

    End Sub

End Class
