' Builds the seven addenda rows that follow one international payment entry, each as a row
' appended to the DsACH.TORSATRA_IAT table whose text fields are cut or padded to fixed widths.
' Every Insert_Addenda method fills the same header columns (bank account id from
' IatConfigSettings, the current time, USUARIO, the control number and a record-type label), then
' its own Add-n columns, then adds the row. Field values come partly from the caller (amount,
' payee and vendor bank and address data) and partly from AppSettings.IatConfigSettings. Rows land
' in the table in the order the methods are called, and rows of one payment share oControlNo and
' ChequeSequenceNumber. On any failure a method logs, shows a message box and rethrows.
Imports VelviDex.Settings

Partial Public Class F_06_ACH
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the addenda with type code 10, the only one that carries the payment amount and the
    ''' receiver's name, both passed in by the caller.
    ''' </summary>
    Private Sub Insert_Addenda_1(ChequeSequenceNumber As Integer, oControlNo As Integer,
        ForeignPaymentAmount As String,
        ReceivingCompanyNameIndividualName As String)

        Try
            Dim dr As DsACH.TORSATRA_IATRow
            ' NewRow gives a detached row, so it joins the table only at Rows.Add; if any
            ' assignment throws first, nothing is added for this addenda.
            dr = Me.DsACH.TORSATRA_IAT.NewRow
            dr.TORSATRA_BANK_ACCOUNT_ID = AppSettings.IatConfigSettings.IatVisualBankAccountId
            dr.TORSATRA_CREATED_DATE = Now
            dr.TORSATRA_CREATED_BY = USUARIO
            dr.TORSATRA_CONTROL_NO = oControlNo
            dr.TORSATRA_RECORD_TYPE = "Addenda 1"

            dr.Add1_RecordTypeCode = "7"
            dr.Add1_AddendaTypeCode = "10"
            ' Unlike the other fields this one is not padded first, so a configured code shorter
            ' than three characters makes Substring throw; a longer one keeps only its first three
            ' characters.
            dr.Add1_TransactionTypeCode = AppSettings.IatConfigSettings.TransactionTypeCode.ToString.Substring(0, 3)
            ' Zero-filled on the left to 18 characters, so "12345" becomes "000000000000012345". A
            ' value longer than 18 keeps its first 18 characters. A Nothing amount throws on
            ' PadLeft and goes to the Catch.
            dr.Add1_ForeignPaymentAmount = ForeignPaymentAmount.PadLeft(18, "0"c).Substring(0, 18)
            ' Padding an empty string yields 22 spaces; the Substring only holds the width at
            ' exactly 22.
            dr.Add1_ForeignTraceNumber = String.Empty.PadRight(22, " "c).Substring(0, 22)
            dr.Add1_ReceivingCompanyNameIndividualName = ReceivingCompanyNameIndividualName.PadRight(22, " "c).Substring(0, 22)
            dr.Add1_Reserved = String.Empty.PadRight(19, " "c).Substring(0, 19)
            ' The same seven-digit sequence ends every addenda row, so 42 becomes "0000042". A
            ' number with more than seven digits keeps its first seven, so 12345678 becomes
            ' "1234567".
            dr.Add1_EntryDetailSequenceNumber = ChequeSequenceNumber.ToString.PadLeft(7, "0"c).Substring(0, 7)

            Me.DsACH.TORSATRA_IAT.Rows.Add(dr)
        Catch ex As Exception
            ' The error is logged and shown, then rethrown so the caller does not go on with a
            ' payment that has fewer than seven rows.
            oLOG_MSG = "Error while inserting Addenda 1. " & vbNewLine & ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, MsgBoxStyle.Critical, "BMS365")
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Writes the addenda with type code 11 from configured originator name and street address
    ''' only; the caller supplies just the sequence and control numbers.
    ''' </summary>
    Private Sub Insert_Addenda_2(ChequeSequenceNumber As Integer, oControlNo As Integer)

        Try
            Dim dr As DsACH.TORSATRA_IATRow
            dr = Me.DsACH.TORSATRA_IAT.NewRow
            dr.TORSATRA_BANK_ACCOUNT_ID = AppSettings.IatConfigSettings.IatVisualBankAccountId
            dr.TORSATRA_CREATED_DATE = Now
            dr.TORSATRA_CREATED_BY = USUARIO
            dr.TORSATRA_CONTROL_NO = oControlNo
            dr.TORSATRA_RECORD_TYPE = "Addenda 2"

            dr.Add2_RecordTypeCode = "7"
            dr.Add2_AddendaTypeCode = "11"
            ' Text fields are space-filled on the right and cut to width, so an originator name
            ' longer than 16 characters loses its tail.
            dr.Add2_OriginatorName = AppSettings.IatConfigSettings.OriginatorName.PadRight(16, " "c).Substring(0, 16)
            dr.Add2_Reserved = String.Empty.PadRight(19, " "c).Substring(0, 19)
            dr.Add2_OriginatorStreetAddress = AppSettings.IatConfigSettings.OriginatorStreetAddress.PadRight(35, " "c).Substring(0, 35)
            dr.Add2_Reserved2 = String.Empty.PadRight(14, " "c).Substring(0, 14)
            dr.Add2_EntryDetailSequenceNumber = ChequeSequenceNumber.ToString.PadLeft(7, "0"c).Substring(0, 7)

            Me.DsACH.TORSATRA_IAT.Rows.Add(dr)
        Catch ex As Exception
            oLOG_MSG = "Error while inserting Addenda 2. " & vbNewLine & ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, MsgBoxStyle.Critical, "BMS365")
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Writes the addenda with type code 12, two 35-character originator location fields read from
    ''' settings.
    ''' </summary>
    Private Sub Insert_Addenda_3(ChequeSequenceNumber As Integer, oControlNo As Integer)

        Try
            Dim dr As DsACH.TORSATRA_IATRow
            dr = Me.DsACH.TORSATRA_IAT.NewRow
            dr.TORSATRA_BANK_ACCOUNT_ID = AppSettings.IatConfigSettings.IatVisualBankAccountId
            dr.TORSATRA_CREATED_DATE = Now
            dr.TORSATRA_CREATED_BY = USUARIO
            dr.TORSATRA_CONTROL_NO = oControlNo
            dr.TORSATRA_RECORD_TYPE = "Addenda 3"

            dr.Add3_RecordTypeCode = "7"
            dr.Add3_AddendaTypeCode = "12"
            dr.Add3_OriginatorCityStateProvince = AppSettings.IatConfigSettings.OriginatorCityStateProvince.PadRight(35, " "c).Substring(0, 35)
            dr.Add3_OriginatorCountryPostalCode = AppSettings.IatConfigSettings.OriginatorCountryPostalCode.PadRight(35, " "c).Substring(0, 35)
            dr.Add3_Reserved = String.Empty.PadRight(14, " "c).Substring(0, 14)
            dr.Add3_EntryDetailSequenceNumber = ChequeSequenceNumber.ToString.PadLeft(7, "0"c).Substring(0, 7)

            Me.DsACH.TORSATRA_IAT.Rows.Add(dr)

        Catch ex As Exception
            oLOG_MSG = "Error while inserting Addenda 3. " & vbNewLine & ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, MsgBoxStyle.Critical, "BMS365")
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Writes the addenda with type code 13, describing the originating bank entirely from
    ''' settings.
    ''' </summary>
    Private Sub Insert_Addenda_4(ChequeSequenceNumber As Integer, oControlNo As Integer)

        Try
            Dim dr As DsACH.TORSATRA_IATRow
            dr = Me.DsACH.TORSATRA_IAT.NewRow
            dr.TORSATRA_BANK_ACCOUNT_ID = AppSettings.IatConfigSettings.IatVisualBankAccountId
            dr.TORSATRA_CREATED_DATE = Now
            dr.TORSATRA_CREATED_BY = USUARIO
            dr.TORSATRA_CONTROL_NO = oControlNo
            dr.TORSATRA_RECORD_TYPE = "Addenda 4"

            dr.Add4_RecordTypeCode = "7"
            dr.Add4_AddendaTypeCode = "13"
            dr.Add4_OriginatingDFIName = AppSettings.IatConfigSettings.OriginatingDFIname.PadRight(35, " "c).Substring(0, 35)
            ' The qualifier is cut but not padded, so a configured value shorter than two
            ' characters throws here and the row is not added.
            dr.Add4_OriginatingDFIIdentificationNumberQualifier = AppSettings.IatConfigSettings.OriginatingDFIIdentificationNumberQualifier.Substring(0, 2)
            dr.Add4_OriginatingDFIIdentification = AppSettings.IatConfigSettings.OriginatingDFIIdentification.PadRight(34, " "c).Substring(0, 34)
            dr.Add4_OriginatingDFIBranchCountryCode = AppSettings.IatConfigSettings.OriginatingDFIBranchCountryCode.PadRight(3, " "c).Substring(0, 3)
            dr.Add4_Reserved = String.Empty.PadRight(10, " "c).Substring(0, 10)
            dr.Add4_EntryDetailSequenceNumber = ChequeSequenceNumber.ToString.PadLeft(7, "0"c).Substring(0, 7)

            Me.DsACH.TORSATRA_IAT.Rows.Add(dr)

        Catch ex As Exception
            oLOG_MSG = "Error while inserting Addenda 4. " & vbNewLine & ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, MsgBoxStyle.Critical, "BMS365")
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Writes the addenda with type code 14, the receiving bank, from vendor bank data given by the
    ''' caller.
    ''' </summary>
    Private Sub Insert_Addenda_5(ChequeSequenceNumber As Integer, oControlNo As Integer,
        oVendorBankName As String,
        oVendorRoutingTransirt As String,
        oVendorBankCountryId As String)

        Try
            Dim dr As DsACH.TORSATRA_IATRow
            dr = Me.DsACH.TORSATRA_IAT.NewRow
            dr.TORSATRA_BANK_ACCOUNT_ID = AppSettings.IatConfigSettings.IatVisualBankAccountId
            dr.TORSATRA_CREATED_DATE = Now
            dr.TORSATRA_CREATED_BY = USUARIO
            dr.TORSATRA_CONTROL_NO = oControlNo
            dr.TORSATRA_RECORD_TYPE = "Addenda 5"

            dr.Add5_RecordTypeCode = "7"
            dr.Add5_AddendaTypeCode = "14"
            dr.Add5_ReceivingDFIName = oVendorBankName.PadRight(35, " "c).Substring(0, 35)
            ' The receiving-bank qualifier is always the literal "01", while the originating-bank
            ' qualifier in Addenda 4 comes from settings.
            dr.Add5_ReceivingDFIIdentificationNumberQualifier = "01"
            dr.Add5_ReceivingDFIIdentificationNumber = oVendorRoutingTransirt.PadRight(34, " "c).Substring(0, 34)
            dr.Add5_ReceivingDFIBranchCountryCode = oVendorBankCountryId.PadRight(3, " "c).Substring(0, 3)
            dr.Add5_Reserved = String.Empty.PadRight(10, " "c).Substring(0, 10)
            dr.Add5_EntryDetailSequenceNumber = ChequeSequenceNumber.ToString.PadLeft(7, "0"c).Substring(0, 7)

            Me.DsACH.TORSATRA_IAT.Rows.Add(dr)

        Catch ex As Exception
            oLOG_MSG = "Error while inserting Addenda 5. " & vbNewLine & ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, MsgBoxStyle.Critical, "BMS365")
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Writes the addenda with type code 15, whose receiver identification depends on a configured
    ''' source and whose street address comes from the caller.
    ''' </summary>
    Private Sub Insert_Addenda_6(ChequeSequenceNumber As Integer, oControlNo As Integer,
        oPayeeRefCode As String,
        oReceiverStreetAddress As String)

        Try
            Dim dr As DsACH.TORSATRA_IATRow
            dr = Me.DsACH.TORSATRA_IAT.NewRow
            dr.TORSATRA_BANK_ACCOUNT_ID = AppSettings.IatConfigSettings.IatVisualBankAccountId
            dr.TORSATRA_CREATED_DATE = Now
            dr.TORSATRA_CREATED_BY = USUARIO
            dr.TORSATRA_CONTROL_NO = oControlNo
            dr.TORSATRA_RECORD_TYPE = "Addenda 6"

            dr.Add6_RecordTypeCode = "7"
            dr.Add6_AddendaTypeCode = "15"
            ' Only three sources are handled and there is no Case Else, so any other configured
            ' value leaves Add6_ReceiverIdentificationNumber unset on the row.
            Select Case AppSettings.IatConfigSettings.ReceiverIdentificationNumberSource
                Case ReceiverIdentificationNumberSourceEnum.ControlNumber
                    ' The control number is left-aligned and space-filled, so 1234 becomes "1234"
                    ' followed by 11 spaces.
                    dr.Add6_ReceiverIdentificationNumber = oControlNo.ToString().PadRight(15, " "c).Substring(0, 15)
                Case ReceiverIdentificationNumberSourceEnum.PayeeRefCode
                    ' oPayeeRefCode is read only in this case, so a Nothing reference code throws
                    ' only when this source is configured.
                    dr.Add6_ReceiverIdentificationNumber = oPayeeRefCode.PadRight(15, " "c).Substring(0, 15)
                Case ReceiverIdentificationNumberSourceEnum.Blank
                    ' Padding an empty string already gives exactly 15 spaces, so no Substring is
                    ' needed.
                    dr.Add6_ReceiverIdentificationNumber = String.Empty.PadRight(15, " "c)
            End Select
            dr.Add6_ReceiverStreetAddress = oReceiverStreetAddress.PadRight(35, " "c).Substring(0, 35)
            dr.Add6_Reserved = String.Empty.PadRight(34, " "c).Substring(0, 34)
            dr.Add6_EntryDetailSequenceNumber = ChequeSequenceNumber.ToString.PadLeft(7, "0"c).Substring(0, 7)

            Me.DsACH.TORSATRA_IAT.Rows.Add(dr)

        Catch ex As Exception
            oLOG_MSG = "Error while inserting Addenda 6. " & vbNewLine & ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, MsgBoxStyle.Critical, "BMS365")
            Throw

        End Try

    End Sub
    ''' <summary>
    ''' Writes the addenda with type code 16, joining the vendor's city, state or province, country
    ''' and postal code into two 35-character fields.
    ''' </summary>
    Private Sub Insert_Addenda_7(ChequeSequenceNumber As Integer, oControlNo As Integer,
                                        oVendorCity As String,
                                        oVendorStateProv As String,
                                        oVendorCountry As String,
                                        oVendorPostalCode As String)

        Try
            Dim dr As DsACH.TORSATRA_IATRow
            dr = Me.DsACH.TORSATRA_IAT.NewRow
            dr.TORSATRA_BANK_ACCOUNT_ID = AppSettings.IatConfigSettings.IatVisualBankAccountId
            dr.TORSATRA_CREATED_DATE = Now
            dr.TORSATRA_CREATED_BY = USUARIO
            dr.TORSATRA_CONTROL_NO = oControlNo
            dr.TORSATRA_RECORD_TYPE = "Addenda 7"

            dr.Add7_RecordTypeCode = "7"
            dr.Add7_AddendaTypeCode = "16"
            ' Builds city*state\ before padding, so "Toronto" and "ON" give "Toronto*ON\" plus 24
            ' spaces. VB's & treats Nothing as an empty string, so a missing part yields "*ON\"
            ' instead of an error. When the joined text exceeds 35 characters the cut removes the
            ' trailing backslash.
            dr.Add7_ReceiverCityStateProvince = ((oVendorCity & "*" & oVendorStateProv) & "\").PadRight(35, " "c).Substring(0, 35)
            ' Uses the same country*postal\ layout and 35-character cut as the city line, so a
            ' long country name can push the postal code past the cut.
            dr.Add7_ReceiverCountryPostalCode = ((oVendorCountry & "*" & oVendorPostalCode) & "\").PadRight(35, " "c).Substring(0, 35)
            dr.Add7_Reserved = String.Empty.PadRight(14, " "c).Substring(0, 14)
            dr.Add7_EntryDetailSequenceNumber = ChequeSequenceNumber.ToString.PadLeft(7, "0"c).Substring(0, 7)

            Me.DsACH.TORSATRA_IAT.Rows.Add(dr)

        Catch ex As Exception
            oLOG_MSG = "Error while inserting Addenda 7. " & vbNewLine & ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, MsgBoxStyle.Critical, "BMS365")
            Throw

        End Try

    End Sub

End Class
