Imports Xunit

''' <summary>
''' The travellers list filtered by the status boxes when no base or part is typed.
''' </summary>
Public Class TravellersFilterTests

    Public Sub New()
        Init()
    End Sub

    <Fact>
    Public Sub Travellers_WithBaseAndPartEmpty_ListOnlyTheCheckedStatus()
        For Each sStatus In {"R", "F", "C", "U"}
            Sql("INSERT INTO WORK_ORDER (TYPE, BASE_ID, LOT_ID, SPLIT_ID, SUB_ID, PART_ID, STATUS, DESIRED_QTY, RECEIVED_QTY) VALUES ('W', 'W76" & sStatus & "', '1', '0', '0', 'Axle', '" & sStatus & "', 1, 0)")
        Next

        Using oForm As New F_09_Travellers
            MessagesShownBy(Sub()
                                oForm.Show()
                                oForm.Btn_Refresh_Document_List.PerformClick()
                            End Sub)

            ' The form opens with only "Released" checked.
            Assert.Equal({"W76R"}, oForm.DsMfg.WORK_ORDER.Select(Function(r) r.BASE_ID).Where(Function(s) s.StartsWith("W76")).ToArray())
        End Using
    End Sub

End Class
