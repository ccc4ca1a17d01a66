Imports System.IO
Imports System.Xml.Serialization
Imports BMScommon


''' <summary>
''' Saves the horizontal order of the tree's root columns to an XML file and restores it, using
''' TreeColumnsLayout as the serialized shape and oTreeLayoutCompletePathToFile as the single path
''' for both directions.
''' </summary>
Module TreeColumnsOrganizer

    '--------------------------------------------------------
    Public Sub ResetTreeColumnsPositions(ByVal oMyTree As MyTree)
        Try
            ' Every column's OriginX and OriginY are set to -1 with a 1x1 span, clearing any
            ' explicit position, and then oTEXT is placed at 0 and CHART at 1.
            For i As Integer = 0 To oMyTree.ColumnSettings.RootColumnSet.Columns.Count - 1
                oMyTree.ColumnSettings.RootColumnSet.Columns(i).LayoutInfo.OriginX = -1
                oMyTree.ColumnSettings.RootColumnSet.Columns(i).LayoutInfo.OriginY = -1
                oMyTree.ColumnSettings.RootColumnSet.Columns(i).LayoutInfo.SpanX = 1
                oMyTree.ColumnSettings.RootColumnSet.Columns(i).LayoutInfo.SpanY = 1
            Next i
            oMyTree.ColumnSettings.RootColumnSet.Columns("oTEXT").LayoutInfo.OriginX = 0
            oMyTree.ColumnSettings.RootColumnSet.Columns("CHART").LayoutInfo.OriginX = 1
        Catch ex As Exception
            MsgBox("Error while resetting tree columns positions." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    '--------------------------------------------------------
    Public Sub SaveTreeColumnPositions(ByVal oMyTree As MyTree)
        Try
            Dim oColumnsLayout As New TreeColumnsLayout()

            ' Only each column's key and OriginX are recorded, in column index order; OriginY and
            ' spans are not saved.
            For i As Integer = 0 To oMyTree.ColumnSettings.RootColumnSet.Columns.Count - 1
                Dim oColumnPosition As New TreeColumnPosition
                oColumnPosition.ColumnKey = oMyTree.ColumnSettings.RootColumnSet.Columns(i).Key
                oColumnPosition.Position = oMyTree.ColumnSettings.RootColumnSet.Columns(i).LayoutInfo.OriginX
                oColumnsLayout.ColumnPositions.Add(oColumnPosition)
            Next i
            SharedXmlSerializerUtility.SaveToXml(oTreeLayoutCompletePathToFile, oColumnsLayout)
        Catch ex As Exception
            MsgBox("Error while saving tree columns positions." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    '--------------------------------------------------------
    Public Sub LoadTreeColumnPositions(ByVal oMyTree As MyTree)
        Try
            ' A missing file or a Nothing result from deserialization leaves the current layout
            ' untouched.
            If File.Exists(oTreeLayoutCompletePathToFile) = False Then
                Exit Sub
            End If
            Dim layout = SharedXmlSerializerUtility.LoadFromXml(Of TreeColumnsLayout)(oTreeLayoutCompletePathToFile)
            If layout Is Nothing = True Then
                Exit Sub
            End If
            ' Resetting first means columns absent from the file get the default positions instead
            ' of keeping the ones they had before.
            ResetTreeColumnsPositions(oMyTree)

            For i As Integer = 0 To layout.ColumnPositions.Count - 1
                ' Saved keys with no matching column are skipped, so a file written for a tree
                ' with other columns still loads; for example, saved entries oTEXT=2 and OLD=5
                ' apply only oTEXT at 2.
                If oMyTree.ColumnSettings.RootColumnSet.Columns.Exists(layout.ColumnPositions(i).ColumnKey) = True Then
                    oMyTree.ColumnSettings.RootColumnSet.Columns(layout.ColumnPositions(i).ColumnKey).LayoutInfo.OriginX = layout.ColumnPositions(i).Position
                End If
            Next i
        Catch ex As Exception
            MsgBox("Error while loading tree columns positions." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

End Module

''' <summary>
''' One saved entry: a column key and the OriginX it had when saved.
''' </summary>
Public Class TreeColumnPosition
    Public Property ColumnKey As String
    Public Property Position As Integer
End Class

Public Class TreeColumnsLayout
    ''' <summary>
    ''' Starts as an empty list so entries can be added to a new instance, and a file with no
    ''' entries restores nothing beyond the reset.
    ''' </summary>
    Public Property ColumnPositions As New List(Of TreeColumnPosition)
End Class
