''' <summary>
''' Shows the source rows for one part and trace; callers must set the connection string and both
''' IDs before the form loads, because Load displays them and fills the table filtered by them.
''' </summary>
Public Class FTraceTreeTransDetails
    Public oCSTRING_SYSADM_FTraceTreeTransDetails As String
    Public oPART_ID2 As String = ""
    Public oTRCE_ID2 As String = ""
    Private Sub FTraceTreeTransDetails_Load(sender As Object, e As EventArgs) Handles Me.Load
        TB_PART.Text = oPART_ID2
        TB_TRACE.Text = oTRCE_ID2
        SOUR_FOR_PART_AND_TRACETableAdapter.Connection.ConnectionString = oCSTRING_SYSADM_FTraceTreeTransDetails
        SOUR_FOR_PART_AND_TRACETableAdapter.Fill(DsTree.SOUR_FOR_PART_AND_TRACE, oPART_ID2, oTRCE_ID2)
    End Sub
End Class
