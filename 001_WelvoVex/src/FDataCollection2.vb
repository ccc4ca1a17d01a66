''' <summary>
''' Collects count lines for one physical count (FPhysicalCount2 sets the count id, the
''' warehouses of the count and the part list) and saves them as a count sheet (.cnt) that the
''' Physical Count window loads.
''' </summary>
Public Class FDataCollection2
    Public Property oCSTRING_SYSADM_SCANNER As String
    Public Property oDB_VERSION_SCANNER As Integer
    Public Property oPhysicalCountSheet As PhysicalCountSheet

    Private Sub FDataCollection2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If ComboWhse.Items.Count > 0 Then ComboWhse.SelectedIndex = 0
        DGV_LINES.DataSource = oPhysicalCountSheet.Lines
    End Sub

    Private Function FindPart() As DataRow
        Return DsPhyCo.PART.AsEnumerable.FirstOrDefault(Function(r) r("ID").ToString = TxtPart.Text.Trim)
    End Function

    Private Sub TxtPart_Leave(sender As Object, e As EventArgs) Handles TxtPart.Leave
        Dim oPart = FindPart()
        LblPartDesc.Text = If(oPart Is Nothing, "", oPart("DESCRIPTION").ToString)
    End Sub

    Private Sub BtnAddLine_Click(sender As Object, e As EventArgs) Handles BtnAddLine.Click
        TxtPart_Leave(sender, e)
        ' The part list loaded by the caller is the reference; with no list, any id is taken.
        If TxtPart.Text.Trim.Length = 0 OrElse (DsPhyCo.PART.Count > 0 AndAlso FindPart() Is Nothing) Then
            MsgBox("Please enter a valid part id", MsgBoxStyle.Critical, "TORSATRA365")
            TxtPart.Focus()
            Exit Sub
        End If
        oPhysicalCountSheet.Lines.Add(New CountSheetLine With {
            .PhysCountId = oPhysicalCountSheet.PhysCountId,
            .LineNumber = oPhysicalCountSheet.GetLastLineNumber() + 1,
            .WarehouseId = CStr(ComboWhse.SelectedItem),
            .LocationId = TxtLocation.Text.Trim,
            .PartId = TxtPart.Text.Trim,
            .PartDesc = LblPartDesc.Text,
            .CountQty = NumQty.Value,
            .CountUserId = USUARIO,
            .CountTime = Now})
        LblLines.Text = oPhysicalCountSheet.Lines.Count & " lines"
        TxtPart.Clear()
        LblPartDesc.Text = ""
        NumQty.Value = 0
        TxtPart.Focus()
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Try
            Dim osfd As New SaveFileDialog With {
                .Filter = "Count files (*.cnt)|*.cnt",
                .FileName = "Count_" & GetCleanFileNameWithPath(oPhysicalCountSheet.PhysCountId & "_" & Now.ToString) & ".cnt"}
            If Not String.IsNullOrEmpty(My.Settings.DataCollectionLocalFolder) Then osfd.InitialDirectory = My.Settings.DataCollectionLocalFolder
            If osfd.ShowDialog <> DialogResult.OK Then Exit Sub

            With oPhysicalCountSheet
                .CountSheetFileCompleteFileNameWithPath = osfd.FileName
                .CountOrRecount = "C"
                .CreatedDate = Now()
                .LastUpdatedDate = Now()
                .UserId = USUARIO
                .WarehouseId = CStr(ComboWhse.SelectedItem)
            End With
            BMScommon.SharedXmlSerializerUtility.SaveToXml(Of PhysicalCountSheet)(osfd.FileName, oPhysicalCountSheet)
            Me.Close()
        Catch ex As Exception
            MsgBox("Error while saving the count sheet " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
End Class
