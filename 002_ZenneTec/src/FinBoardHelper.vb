' Holds the shared state of the report helper: the account table, the connection string and a root
' node for an entity and site tree, each filled from the database by the refresh methods.
' RefreshAccounts must fill AccountTable before any tree is built, because the type lookups and
' AddInfoToNode read from it, and an account missing from it shows as not found. AddInfoToNode is
' called for each node once its key and type are set, and it fills in text, description and
' account flags according to that type.
Imports BravoBex.FinBoard
Imports System.Xml.Linq
Imports System.Data.SqlClient
Imports BMScommon
Imports System.Data


Public Class FinBoardHelper
    ''' <summary>
    ''' Created empty in the constructor and refilled by RefreshAccounts. Each row also carries its
    ''' parent's type as PARENT_TYPE and its parent's parent ID as GRAND_PARENT.
    ''' </summary>
    Private _accountTable As DsAccounts.ACCOUNTDataTable
    Public Property AccountTable As DsAccounts.ACCOUNTDataTable
        Get
            Return Me._accountTable
        End Get
        Set(value As DsAccounts.ACCOUNTDataTable)
            _accountTable = value
        End Set
    End Property



    ''' <summary>
    ''' Connection string passed to both queries shown here.
    ''' </summary>
    Private _cstring As String
    Public Property Cstring As String
        Get
            Return _Cstring
        End Get
        Set(ByVal value As String)
            _Cstring = value
        End Set
    End Property

    ''' <summary>
    ''' Created in the constructor with the text All Sites; RefreshEntitySiteTree replaces its
    ''' children.
    ''' </summary>
    Private _entitySiteRootNode As Infragistics.Win.UltraWinTree.UltraTreeNode
    Public Property EntitySiteRootNde As Infragistics.Win.UltraWinTree.UltraTreeNode
        Get
            Return _entitySiteRootNode
        End Get
        Set(value As Infragistics.Win.UltraWinTree.UltraTreeNode)
            _entitySiteRootNode = value
        End Set
    End Property

    Public Sub New()
        Me.AccountTable = New DsAccounts.ACCOUNTDataTable
        Me.EntitySiteRootNde = New Infragistics.Win.UltraWinTree.UltraTreeNode
        Me.EntitySiteRootNde.Text = "All Sites"
    End Sub

    ''' <summary>
    ''' ActiveFlag is matched with LIKE, so % returns every account and a single letter such as Y
    ''' returns only accounts with that flag. The self-join supplies each account's parent type and
    ''' grandparent. ISNULL turns a missing description or parent into an empty string, which the
    ''' balance-sheet builder relies on to find top-level accounts.
    ''' </summary>
    Public Sub RefreshAccounts(ByVal ActiveFlag As String)
        Try

            Dim scmd As SqlCommand

            'The account table is the same for Visual 654 thru 712.
            Dim sqlSelect As New XElement("s", New XCData("

--Declare @oACTIVE_FLAG as varchar(1)
--set @oACTIVE_FLAG = '%'
--The account table is the same for Visual 654 thru 712

SELECT        ACCOUNT.ID, ISNULL(ACCOUNT.DESCRIPTION, '') AS DESCRIPTION, ACCOUNT.TYPE, ACCOUNT.SUMMARY_ACCOUNT, ISNULL(ACCOUNT.PARENT_ACCT_ID, '')
                         AS PARENT_ACCT_ID, ACCOUNT.CURRENCY_ID, ACCOUNT.REVALUE, ACCOUNT.PROJECT_ACCOUNT, ACCOUNT.ACTIVE_FLAG, ISNULL(ACCOUNT_1.TYPE, '')
                         AS PARENT_TYPE, ISNULL(ACCOUNT_1.PARENT_ACCT_ID, '') AS GRAND_PARENT,
                         CASE account.type WHEN 'A' THEN '#FF6699CC' WHEN 'L' THEN 'Red' WHEN 'Q' THEN '#FF339900' WHEN 'R' THEN '#FFCC33CC' WHEN 'E' THEN '#FF996633' ELSE
                          'Yellow' END AS oColorFondo,
                         CASE account.type WHEN 'A' THEN 'Asset' WHEN 'L' THEN 'Liability' WHEN 'Q' THEN 'Equity' WHEN 'R' THEN 'Revenue' WHEN 'E' THEN 'Expense' ELSE '-' END AS
                          Type_Desc
FROM            ACCOUNT LEFT OUTER JOIN
                         ACCOUNT AS ACCOUNT_1 ON ACCOUNT.PARENT_ACCT_ID = ACCOUNT_1.ID
WHERE        (ACCOUNT.ACTIVE_FLAG LIKE @oACTIVE_FLAG)
ORDER BY ACCOUNT.ID

 "))

            ' The XCData element only holds the multi-line SQL text, and its Value is the script
            ' that runs.
            Dim sScript = sqlSelect.Value


            scmd = New SqlCommand
            scmd.CommandText = sScript
            scmd.Parameters.Add("@oACTIVE_FLAG", SqlDbType.VarChar)
            scmd.Parameters("@oACTIVE_FLAG").Value = ActiveFlag

            SqlScriptsExecutor.GenericTableFillerSql(Me.AccountTable, scmd, Me.Cstring, True)


            scmd = Nothing


        Catch ex As Exception

            MsgBox("Error while loading accounts " & vbNewLine & ex.Message, vbOKOnly + MsgBoxStyle.Critical, "TORSATRA365")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the children of EntitySiteRootNde from active sites, with one node per entity and
    ''' its sites beneath it. Because the query is ordered by entity and then site, a new entity
    ''' node is started whenever ENTITY_ID differs from the previous row. Example: rows (E1,S1),
    ''' (E1,S2), (E2,S3) give E1 → S1, S2 and E2 → S3. The Tag values EntityNode and SiteNode tell
    ''' the two levels apart.
    ''' </summary>
    Public Sub RefreshEntitySiteTree()

        Try

            Me.EntitySiteRootNde.Nodes.Clear()

            Dim oTbl As New DataTable

            Dim sqlSelect As New XElement("s", New XCData("

SELECT        ENTITY_ID, ID AS SITE_ID
FROM            SITE
WHERE        (STATUS = 'A')
ORDER BY ENTITY_ID, SITE_ID

 "))

            Dim sScript = sqlSelect.Value


            Dim scmd = New SqlCommand
            scmd.CommandText = sScript

            SqlScriptsExecutor.GenericTableFillerSql(oTbl, scmd, Me.Cstring, True)

            scmd = Nothing

            ' With no active sites the root stays empty, since its children were already cleared
            ' above.
            If oTbl.Rows.Count = 0 Then
                Exit Sub
            End If


            Dim strPreviousEntity As String = ""
            Dim sCurrentEntity As String = ""


            Dim oEntityNode As Infragistics.Win.UltraWinTree.UltraTreeNode = Nothing

            For N As Integer = 0 To oTbl.Rows.Count - 1

                If strPreviousEntity <> oTbl.Rows(N).Item("ENTITY_ID") Then

                    strPreviousEntity = oTbl.Rows(N).Item("ENTITY_ID")

                    oEntityNode = New Infragistics.Win.UltraWinTree.UltraTreeNode

                    oEntityNode.Text = strPreviousEntity
                    oEntityNode.Tag = "EntityNode"

                    Me.EntitySiteRootNde.Nodes.Add(oEntityNode)

                End If

                sCurrentEntity = oTbl.Rows(N).Item("SITE_ID")

                Dim oSiteNode As New Infragistics.Win.UltraWinTree.UltraTreeNode

                oSiteNode.Text = sCurrentEntity
                oSiteNode.Tag = "SiteNode"


                oEntityNode.Nodes.Add(oSiteNode)

            Next

            Me.EntitySiteRootNde.ExpandAll()

        Catch ex As Exception
            MsgBox("Error while loading Entities/sites " & vbNewLine & ex.Message, vbOKOnly + MsgBoxStyle.Critical, "TORSATRA365")
            Exit Sub
        End Try


    End Sub


    ''' <summary>
    ''' Fills a node's display text, description and flags from its NodeType and Key, so both must
    ''' be set before the call. An Account Group node is expanded in place into its member accounts,
    ''' each filled by a recursive call. Nodes for regular accounts get "key - description" text
    ''' plus active and summary flags from AccountTable.
    ''' </summary>
    Public Sub AddInfoToNode(oNODE As MyTreeNode)

        Try
            Select Case oNODE.NodeType

                Case MyTreeNode.NodeTypeEnum.RootAccountGroup


                    Dim strGroupName As String = oNODE.Key
                    Dim strGroupLabel As String = oNODE.Cells("oTEXT").Value

                    Dim oDvAccountGroups As New DataView(oPUBLIC_TABLE_ACC_GROUP)
                    ' The key is the group ID. Each row for that group is one member account, and
                    ' the label comes from the first row.
                    oDvAccountGroups.RowFilter = "GROUP_ID = '" & strGroupName & "'"

                    If oDvAccountGroups.Count > 0 Then

                        oNODE.Cells("oTEXT").Value = oDvAccountGroups(0).Item("GROUP_LABEL")
                        oNODE.Description = oDvAccountGroups(0).Item("GROUP_LABEL")

                        For Each oRowView As DataRowView In oDvAccountGroups

                            Dim oChildNode As New MyTreeNode

                            oChildNode.Key = oRowView.Item("ACCOUNT_ID")
                            oNODE.Nodes.Add(oChildNode)

                            oChildNode.NodeType = GetNodeAccountType(oChildNode.Key)

                            AddInfoToNode(oChildNode)

                            ' A missing ADD_OR_SUBTRACT counts as Add. The sign is set after the
                            ' recursive call, which does not change it.
                            If IsDBNull(oRowView.Item("ADD_OR_SUBTRACT")) = True Then
                                oChildNode.NodeSign = MyTreeNode.NodeSignEnum.Add
                            Else

                                oChildNode.NodeSign = GetNodeSignEnumFromString(oRowView.Item("ADD_OR_SUBTRACT"))

                            End If

                        Next

                        oNODE.ExpandAll()

                    Else
                        oNODE.Cells("oTEXT").Value = "Account Group not found"
                        oNODE.Description = "Account Group not found"
                    End If

                    oNODE.ExpandAll()

                Case MyTreeNode.NodeTypeEnum.RootCustomGroup
                    oNODE.Description = oNODE.Key

                Case MyTreeNode.NodeTypeEnum.UndefinedNodeType
                    oNODE.Description = "Account not found / Inactive"
                    oNODE.Cells("oTEXT").Value = oNODE.Key & " - " & oNODE.Description

            End Select

            ''''if this node represents a regular account set the node description and check if account is inactive or a summary account
            If oNODE.IsNodeForRegularAccount = True Then

                Dim strActiveFlag As String = ""
                Dim strSummaryIndicator As String = ""

                Dim ofiltered_rows_accounts As New DataView(AccountTable)
                ofiltered_rows_accounts.RowFilter = "ID = '" & (oNODE.Key) & "'"

                If ofiltered_rows_accounts.Count > 0 Then
                    oNODE.Description = ofiltered_rows_accounts(0).Item("DESCRIPTION")
                    strActiveFlag = ofiltered_rows_accounts(0).Item("ACTIVE_FLAG")
                    strSummaryIndicator = ofiltered_rows_accounts(0).Item("SUMMARY_ACCOUNT")

                Else
                    ' An ID that is not in AccountTable is labelled not found and is treated as
                    ' active and non-summary.
                    oNODE.Description = "Account not found / Inactive"
                    strActiveFlag = "Y"
                    strSummaryIndicator = "N"
                End If

                oNODE.Cells("oTEXT").Value = oNODE.Key & " - " & oNODE.Description
                ' Only an explicit N marks an account inactive or non-summary; any other value
                ' counts as active and as summary. Example: ACTIVE_FLAG Y with SUMMARY_ACCOUNT N
                ' gives an active, non-summary account.
                If strActiveFlag = "N" Then
                    oNODE.IsAccountActive = False
                Else
                    oNODE.IsAccountActive = True
                End If

                If strSummaryIndicator = "N" Then
                    oNODE.IsAccountSummary = False
                Else
                    oNODE.IsAccountSummary = True
                End If

            End If

        Catch ex As Exception
            ' A duplicate node key raises an exception whose text speaks of a Key; the message
            ' rewrites that wording in terms of accounts.
            MsgBox("Error while loading report or adding Account Group to report." & vbNewLine & "Note that accounts are like keys and cannot be duplicated." & vbNewLine & ex.Message.Replace("Key", "Account").Replace("key:", " --> ") & " in this report.", MsgBoxStyle.Critical)
            Exit Sub
        End Try


    End Sub


End Class
