Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core

Partial Public Class PF_PatientFeedBackEntry
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The page object is created anew for each request, so these fields never carry values between
    ''' postbacks; _dt is overwritten by each loading method in turn.
    ''' </summary>
    Dim _pfBll As New PatientFeedBackBLL()
    Dim _pfDto As New PFeedBackDto
    Dim _dt As New DataTable

    Private Property txtOpAge As Object

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim _patientBll As New PatientBLL
        Dim FeedBack As String = ""
        Dim CH As New GenFunction
        ' Runs before anything else, so a visitor with no session is redirected before any query
        ' is made.
        CH.CheckSession()
        ' The query string is read only on the first request; later postbacks rely on the hidden
        ' fields filled here, which Save and the load methods read.
        If Not IsPostBack Then
            ' Trimmed and upper-cased, so " t902" is kept as "T902".
            hdnptno.Value = _patientBll.PatientNumberConvert(Request("pt_no"))
            ' An ipNo of "0" clears the field, and an empty hdnIpNo is what marks the patient as
            ' an out-patient in every later method.
            If Request("ipNo") = "0" Then
                hdnIpNo.Value = ""
            Else
                hdnIpNo.Value = Request("ipNo")
            End If
            hdnFormSlNo.Value = Request("formSlNo")
            hdnFBSlNo.Value = Request("fbSlNo")
            hdnFbDate.Value = Request("fbDate")

            DivNoContent.Visible = False
            ' Counts this feedback only if it is closed or cancelled; quotes are doubled before
            ' the value goes into the SQL text. Any count but "0" disables both save buttons, and
            ' print starts disabled either way.
            FeedBack = _pfBll.GetFeedBackCount(" WHERE PFB_SLNO='" + hdnFBSlNo.Value.Replace("'", "''") + "' AND (PFB_CLOSED='Y' OR PFB_CANCELED='Y') ")
            If FeedBack <> "0" Then
                btnSave.Enabled = False
                btnPrint.Disabled = True
                btnSaveAndPrint.Enabled = False
            Else
                btnPrint.Disabled = True
            End If
            hdnType.Value = "PrintOnly"
            ' A TYPE of SaveAndPrint skips loading the form and instead closes the parent page's
            ' dialog and clicks its btnShow.
            If Request("TYPE") = "SaveAndPrint" Then
                RunScript("window.parent.$('#CallingPageDiv').dialog('close');", False)
                RunScript(" window.parent.$('#btnShow').click();", False)

            Else

                ' The question grid loads only when ranks exist, because its rank columns and
                ' answer values come from them; patient details load either way.
                If loadrank() Then
                    loadGrid()
                    RunScript("SetDatatable();", False)
                End If
                loadPatientInfo()
            End If

        End If

    End Sub
    ''' <summary>
    ''' Builds the rank legend from active ranks, highest value first as GetRanks returns them, then
    ''' fills the hidden val0 to val5 fields that Save reads as answer values. Returns False, after
    ''' warning and disabling the buttons, when no rank is active.
    ''' </summary>
    Public Function loadrank() As Boolean
        Try
            Dim rankLegend As String = "<span class='RankCss'>Rank </span>"
            Dim i As Integer = 0

            _dt = _pfBll.GetRanks("")
            If _dt.Rows.Count > 0 And Not IsNothing(_dt) Then
                For i = 0 To _dt.Rows.Count - 1
                    ' The first rank follows "Rank " directly and later ones get an extra space; a
                    ' rank EXCELLENT worth 5 becomes "Excellent<span class='RankValue'>5</span> ".
                    If rankLegend = "<span class='RankCss'>Rank </span>" Then
                        rankLegend = rankLegend + StrConv(_dt.Rows(i)(1).ToString, VbStrConv.ProperCase) + "<span class='RankValue'>" + _dt.Rows(i)(3).ToString + "</span> "
                    Else
                        rankLegend = rankLegend + " " + StrConv(_dt.Rows(i)(1).ToString, VbStrConv.ProperCase) + "<span class='RankValue'>" + _dt.Rows(i)(3).ToString + "</span> "
                    End If
                Next

                i = 0
                ' Only values 0 to 5 have a hidden field, so any other rank value is ignored; a
                ' value with no active rank leaves its field empty, and Save then leaves that
                ' box's answer at 0.
                For Each row As DataRow In _dt.Select("", "PFN_VALUE")

                    If row("PFN_VALUE").ToString = "0" Then
                        val0.Value = 0
                    End If
                    If row("PFN_VALUE").ToString = "1" Then
                        val1.Value = 1
                    End If
                    If row("PFN_VALUE").ToString = "2" Then
                        val2.Value = 2
                    End If
                    If row("PFN_VALUE").ToString = "3" Then
                        val3.Value = 3
                    End If
                    If row("PFN_VALUE").ToString = "4" Then
                        val4.Value = 4
                    End If
                    If row("PFN_VALUE").ToString = "5" Then
                        val5.Value = 5
                    End If

                Next

                DivRank.InnerHtml = rankLegend
                Return True
            Else
                RunScript("ShowError('Error','Please set Ranks.')")
                btnSave.Enabled = False
                btnPrint.Disabled = True
                btnSaveAndPrint.Enabled = False
                Return False
            End If

        Catch ex As Exception
            Dim _generic As New GenFunction
            _generic.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Load Rank.');")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fills the in-patient or out-patient panel, chosen by whether hdnIpNo is set, from the row
    ''' matching the patient and the feedback date. No matching row leaves the panel's fields empty,
    ''' and the method still returns True.
    ''' </summary>
    Public Function loadPatientInfo() As Boolean
        Try
            Dim gf As New GenFunction
            Dim _visitDate As Date = New Date
            Dim strAge As String = ""
            ' The feedback date must be dd/MM/yyyy; if it does not parse, _visitDate stays at the
            ' default Date and ages are worked out against that.
            gf.ConvertToDate(hdnFbDate.Value, _visitDate, "dd/MM/yyyy")
            ' row is never assigned, so it stays 0 and the age reads the same first row as the
            ' other fields.
            Dim row As Integer
            If hdnIpNo.Value <> "" Then 'In Patient
                ' Quotes in the admission and patient numbers are doubled before they are placed
                ' in the SQL text.
                _dt = _pfBll.GetInPatientListFrontDesk(_visitDate, "and IPADMISS.IP_NO='" + hdnIpNo.Value.Replace("'", "''") + "' AND patient.pt_no='" + hdnptno.Value.Replace("'", "''") + "'")
                tblIp.Visible = True
                tblOp.Visible = False
                If _dt.Rows.Count > 0 And Not IsNothing(_dt) Then
                    txtAdmnDate.Value = _dt.Rows(0)("AdmitDate").ToString

                    ' The age shows only non-zero units, starting from the largest: 46 years 9
                    ' months 15 days gives "46Y 9M 15D", exactly 26 years gives "26Y", and 0 years
                    ' 0 months 12 days gives "12D".
                    If _dt.Rows(row)("PTN_YEARAGE") > 0 Then

                        If strAge <> "" Then strAge = strAge + " / "
                        strAge = strAge & _dt.Rows(row)("PTN_YEARAGE") & "Y"
                        If _dt.Rows(row)("PTN_MONTHAGE") > 0 Then
                            If strAge <> "" Then strAge = strAge + " "
                            strAge = strAge & _dt.Rows(row)("PTN_MONTHAGE") & "M"
                        End If
                        If _dt.Rows(row)("PTN_DAYAGE") > 0 Then
                            If strAge <> "" Then strAge = strAge + " "
                            strAge = strAge & _dt.Rows(row)("PTN_DAYAGE") & "D"
                        End If
                    ElseIf _dt.Rows(row)("PTN_MONTHAGE") > 0 Then
                        If strAge <> "" Then strAge = strAge + " / "
                        strAge = strAge & _dt.Rows(row)("PTN_MONTHAGE") & "M"
                        If _dt.Rows(row)("PTN_DAYAGE") > 0 Then
                            If strAge <> "" Then strAge = strAge + " "
                            strAge = strAge & _dt.Rows(row)("PTN_DAYAGE") & "D"
                        End If
                    ElseIf _dt.Rows(row)("PTN_DAYAGE") > 0 Then
                        If strAge <> "" Then strAge = strAge + " / "
                        strAge = strAge & _dt.Rows(row)("PTN_DAYAGE") & "D"
                    End If

                    txtAge0.Value = strAge

                    txtDiscDate.Value = _dt.Rows(0)("DischargeDate").ToString
                    ' DBNull prints as empty text, so an admission with no doctor shows just
                    ' "Dr.".
                    txtDoctor.Value = "Dr." + _dt.Rows(0)("DoctorName").ToString
                    txtGender.Value = _dt.Rows(0)("PTC_SEX").ToString
                    txtPtName.Value = _dt.Rows(0)("PatientName").ToString
                    txtIpNo.Value = _dt.Rows(0)("ip_no").ToString
                    txtPtNo.Value = _dt.Rows(0)("pt_no").ToString
                    ' Bed and room type joined with " / ", for example "T-1 / T Ward".
                    txtRoom.Value = _dt.Rows(0)("BedNo").ToString + " / " + _dt.Rows(0)("RoomType").ToString

                End If
            Else 'Out Patient

                tblIp.Visible = False
                tblOp.Visible = True
                ' Narrows to the visit on the feedback date; the date is written with invariant
                ' culture in the same dd/MM/yyyy pattern that TO_DATE parses, for example
                ' '16/12/2026'.
                _dt = _pfBll.GetOutPatientList(_visitDate, " AND patient.pt_no='" + hdnptno.Value.Replace("'", "''") + "' AND visitdetl.VSD_DATE=TO_DATE ('" & _visitDate.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & "', 'dd/MM/yyyy') ")
                If _dt.Rows.Count > 0 And Not IsNothing(_dt) Then

                    txtOpConsDate.Value = _dt.Rows(0)("VSD_DATE").ToString
                    If _dt.Rows(row)("PTN_YEARAGE") > 0 Then

                        If strAge <> "" Then strAge = strAge + " / "
                        strAge = strAge & _dt.Rows(row)("PTN_YEARAGE") & "Y"
                        If _dt.Rows(row)("PTN_MONTHAGE") > 0 Then
                            If strAge <> "" Then strAge = strAge + " "
                            strAge = strAge & _dt.Rows(row)("PTN_MONTHAGE") & "M"
                        End If
                        If _dt.Rows(row)("PTN_DAYAGE") > 0 Then
                            If strAge <> "" Then strAge = strAge + " "
                            strAge = strAge & _dt.Rows(row)("PTN_DAYAGE") & "D"
                        End If
                    ElseIf _dt.Rows(row)("PTN_MONTHAGE") > 0 Then
                        If strAge <> "" Then strAge = strAge + " / "
                        strAge = strAge & _dt.Rows(row)("PTN_MONTHAGE") & "M"
                        If _dt.Rows(row)("PTN_DAYAGE") > 0 Then
                            If strAge <> "" Then strAge = strAge + " "
                            strAge = strAge & _dt.Rows(row)("PTN_DAYAGE") & "D"
                        End If
                    ElseIf _dt.Rows(row)("PTN_DAYAGE") > 0 Then
                        If strAge <> "" Then strAge = strAge + " / "
                        strAge = strAge & _dt.Rows(row)("PTN_DAYAGE") & "D"
                    End If

                    txtOpAge1.Value = strAge

                    txtOpDoctor.Value = "Dr." + _dt.Rows(0)("DoctorName").ToString
                    ' Only M and F are spelled out and anything else shows blank, while the
                    ' in-patient panel shows the raw code.
                    Select Case _dt.Rows(0)("PTC_SEX").ToString
                        Case "M"
                            txtOpGender.Value = "Male"
                        Case "F"
                            txtOpGender.Value = "Female"
                        Case Else
                            txtOpGender.Value = ""
                    End Select

                    txtOpPtName.Value = _dt.Rows(0)("PatientName").ToString
                    txtOpPatientId.Value = _dt.Rows(0)("pt_no").ToString
                    txtOpConsRoom.Value = _dt.Rows(0)("CRC_DESC").ToString
                    txtopNOK.Value = _dt.Rows(0)("VSC_CONTACTPERSON").ToString
                End If
            End If
            Return True
        Catch ex As Exception
            Dim _generic As New GenFunction
            _generic.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Load Patient Info.');")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the form's active questions for this patient type, blanks repeated group and subgroup
    ''' labels so each shows once, binds the grid and shows one answer column per active rank value.
    ''' With no questions it shows a notice instead.
    ''' </summary>
    Public Function loadGrid() As Boolean
        Try
            Dim row1 As Short = 0
            Dim row2 As Short = 0
            Dim _patientType, PtNo As String
            Dim dt0 As DataTable
            ' Columns run from rank 5 at index 4 down to rank 0 at index 9, so the highest rank is
            ' leftmost; these indexes must match the grid's column order.
            Dim colRank5 As Integer = 4
            Dim colRank4 As Integer = 5
            Dim colRank3 As Integer = 6
            Dim colRank2 As Integer = 7
            Dim colRank1 As Integer = 8
            Dim colRank0 As Integer = 9
            ' A set IP number means in-patient questions ("I"), otherwise out-patient ("O");
            ' questions marked 'B' appear for both.
            If hdnIpNo.Value <> "" Then
                _patientType = "I"
                PtNo = hdnIpNo.Value
            Else
                _patientType = "O"
                PtNo = hdnptno.Value
            End If

            _dt = _pfBll.GetFeedBackFormMaster(" A.FB_SLNO='" + hdnFormSlNo.Value.Replace("'", "''") + "' AND B.FBC_STATUS='Y'", _patientType, Session("UserCode"), PtNo)


            If _dt.Rows.Count > 0 And Not IsNothing(_dt) Then

                ' For each row whose label is still set, every other row with the same text is
                ' blanked. Earlier rows are visited first, so only the first occurrence keeps its
                ' label: Nursing, Nursing, Nursing becomes Nursing, blank, blank.
                For row1 = 0 To _dt.Rows.Count - 1
                    For row2 = 0 To _dt.Rows.Count - 1

                        If row1 <> row2 AndAlso _dt.Rows(row1)("GRC_DESC").ToString <> "" AndAlso _dt.Rows(row1)("GRC_DESC").ToString = _dt.Rows(row2)("GRC_DESC").ToString Then
                            _dt.Rows(row2)("GRC_DESC") = ""
                        End If


                    Next
                Next

                ' Subgroup labels are compared by text alone, so the same subgroup name under two
                ' groups also appears only once.
                For row1 = 0 To _dt.Rows.Count - 1

                    For row2 = 0 To _dt.Rows.Count - 1

                        If row1 <> row2 AndAlso _dt.Rows(row1)("SGC_DESC").ToString <> "" AndAlso _dt.Rows(row1)("SGC_DESC").ToString = _dt.Rows(row2)("SGC_DESC").ToString Then

                            _dt.Rows(row2)("SGC_DESC") = ""
                        End If


                    Next
                Next

                grdOptions.DataSource = _dt
                grdOptions.DataBind()

                dt0 = _pfBll.GetRanks("")


                ' Each active rank value from 0 to 5 makes its column visible; columns of ranks
                ' that are not active are left as the grid's markup sets them.
                For Each row As DataRow In dt0.Select("", "PFN_VALUE")


                    If row("PFN_VALUE").ToString = "0" Then

                        Me.grdOptions.Columns(colRank0).Visible = True
                    End If
                    If row("PFN_VALUE").ToString = "1" Then

                        Me.grdOptions.Columns(colRank1).Visible = True

                    End If

                    If row("PFN_VALUE").ToString = "2" Then

                        Me.grdOptions.Columns(colRank2).Visible = True

                    End If

                    If row("PFN_VALUE").ToString = "3" Then

                        Me.grdOptions.Columns(colRank3).Visible = True

                    End If
                    If row("PFN_VALUE").ToString = "4" Then

                        Me.grdOptions.Columns(colRank4).Visible = True

                    End If
                    If row("PFN_VALUE").ToString = "5" Then

                        Me.grdOptions.Columns(colRank5).Visible = True

                    End If

                Next
            Else
                DivNoContent.Visible = True
                DivNoContent.InnerHtml = "<br /><div class='cssNoContent'>There is no Questions to answer.</div>"

            End If
            Return True
        Catch ex As Exception
            Dim _generic As New GenFunction
            _generic.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Load Options.');")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Collects one answer per grid row into _pfDto and works out its PSI. It returns False only
    ''' when the grid has no rows; unanswered questions are kept with -1 rather than rejected.
    ''' </summary>
    Public Function Save() As Boolean
        Dim _optDtos As New List(Of PFeedBackDetlDto)
        Dim _generic As New GenFunction
        Dim rowct As Integer = 0
        Dim _iCountRank, _iTotalRank, _iAnswerCnt As Integer
        Dim _tSum As Long = 0
        Dim _temp As Double = 0
        Dim _iChkCount As Integer = 0
        ' The hidden serial number is converted to Long here; text that is not a number throws,
        ' which the click handlers catch and log.
        _pfDto.FeedBackSlNo = hdnFBSlNo.Value

        If grdOptions.Rows.Count > 0 Then

            For rowct = 0 To grdOptions.Rows.Count - 1
                Dim txtRemarks As TextBox = DirectCast(grdOptions.Rows(rowct).FindControl("txtRemarks"), TextBox)
                Dim chk0 As HtmlInputCheckBox = DirectCast(grdOptions.Rows(rowct).FindControl("chk0"), HtmlInputCheckBox)
                Dim chk1 As HtmlInputCheckBox = DirectCast(grdOptions.Rows(rowct).FindControl("chk1"), HtmlInputCheckBox)
                Dim chk2 As HtmlInputCheckBox = DirectCast(grdOptions.Rows(rowct).FindControl("chk2"), HtmlInputCheckBox)
                Dim chk3 As HtmlInputCheckBox = DirectCast(grdOptions.Rows(rowct).FindControl("chk3"), HtmlInputCheckBox)
                Dim chk4 As HtmlInputCheckBox = DirectCast(grdOptions.Rows(rowct).FindControl("chk4"), HtmlInputCheckBox)
                Dim chk5 As HtmlInputCheckBox = DirectCast(grdOptions.Rows(rowct).FindControl("chk5"), HtmlInputCheckBox)

                Dim chkActionReq As HtmlInputCheckBox = DirectCast(grdOptions.Rows(rowct).FindControl("chkActionReq"), HtmlInputCheckBox)
                Dim _pfDtl_dto As New PFeedBackDetlDto
                If chkActionReq.Checked Then
                    _pfDtl_dto.ActionReq = "Y"
                Else
                    _pfDtl_dto.ActionReq = "N"
                End If

                ' Boxes are tested from rank 0 upward and the first checked one wins; its value
                ' comes from the hidden field loadrank filled, and an empty field leaves the
                ' answer at 0.
                If chk0.Checked Then
                    If val0.Value <> "" Then _pfDtl_dto.AnswerValue = Int64.Parse(val0.Value)
                ElseIf chk1.Checked Then
                    If val1.Value <> "" Then _pfDtl_dto.AnswerValue = Int64.Parse(val1.Value)
                ElseIf chk2.Checked Then
                    If val2.Value <> "" Then _pfDtl_dto.AnswerValue = Int64.Parse(val2.Value)
                ElseIf chk3.Checked Then
                    If val3.Value <> "" Then _pfDtl_dto.AnswerValue = Int64.Parse(val3.Value)
                ElseIf chk4.Checked Then
                    If val4.Value <> "" Then _pfDtl_dto.AnswerValue = Int64.Parse(val4.Value)
                ElseIf chk5.Checked Then
                    If val5.Value <> "" Then _pfDtl_dto.AnswerValue = Int64.Parse(val5.Value)
                Else
                    _pfDtl_dto.AnswerValue = -1
                    _iChkCount = _iChkCount + 1
                End If

                ' The row's data keys 0, 1 and 2 are taken as option, group and subgroup.
                _pfDtl_dto.OptionSlNo = grdOptions.DataKeys(rowct).Values(0).ToString
                _pfDtl_dto.GroupId = grdOptions.DataKeys(rowct).Values(1).ToString
                _pfDtl_dto.SubGroupId = grdOptions.DataKeys(rowct).Values(2).ToString
                _pfDtl_dto.Remarks = txtRemarks.Text.Trim
                _pfDto.CancelledStatus = False
                _optDtos.Add(_pfDtl_dto)
                _pfDto.FeedBackList = _optDtos

                ' Only answers above zero count toward the PSI, so -1 and 0 are saved but ignored
                ' here.
                If _pfDtl_dto.AnswerValue > 0 Then
                    _iAnswerCnt = _iAnswerCnt + 1
                    _tSum = _tSum + _pfDtl_dto.AnswerValue
                End If



            Next

            ' PSI is the sum of answers over the most they could reach, as a percentage. Answers 5
            ' and 4 with five ranks above zero give 9 / (2 × 5) × 100 = 90; with no answer above
            ' zero, PSI stays 0.
            If _iAnswerCnt > 0 Then
                _iCountRank = _pfBll.GetRanksCnt()
                _temp = _tSum / (_iAnswerCnt * _iCountRank) * 100

            End If

            _pfDto.PSI = _temp
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Save builds the DTO and InsertFeedBackDetails writes it; a missing HoCode in session, a bad
    ''' serial number or a database failure all land in the catch, which logs and shows an error.
    ''' </summary>
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Dim _generic As New GenFunction
        Try
            _pfDto.UserCode = Session("UserCode")
            _pfDto.EntryUser = Session("UserCode")
            _pfDto.HoCode = Session("HoCode").ToString
            If Save() Then

                _pfBll.InsertFeedBackDetails(_pfDto)
                RunScript("ShowSuccess();$('#btnDialogClose').click();")

            Else

                ' Reached only when the grid has no rows, since Save never rejects unanswered
                ' questions.
                RunScript("ShowError('Warning','Please answer all question.');")
            End If
        Catch ex As Exception
            _generic.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Save Patient Feedback.');")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' The key joins the current second with a random number so several scripts in one request each
    ''' get their own key, since a repeated key registers only the first script. With addScriptTag
    ''' the script is wrapped to run on document ready.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            Script = "$(document).ready(function() {   " + Script + "});"
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), Date.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)

    End Sub

    ''' <summary>
    ''' Same save as btnSave_Click, but printing is then started in the browser instead of closing
    ''' the dialog.
    ''' </summary>
    Protected Sub btnSaveAndPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveAndPrint.Click
        Dim _generic As New GenFunction
        Try
            _pfDto.UserCode = Session("UserCode")
            _pfDto.EntryUser = Session("UserCode")
            _pfDto.HoCode = Session("HoCode").ToString
            If Save() Then

                _pfBll.InsertFeedBackDetails(_pfDto)
                ' hdnType is set to SaveAndPrint, replacing the "PrintOnly" set on first load,
                ' before the hidden print button is clicked.
                hdnType.Value = "SaveAndPrint"
                RunScript("$('#hidPrint').click();")

            Else

                RunScript("ShowError('Warning','Please answer any question.');")
            End If
        Catch ex As Exception
            _generic.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Save Patient Feedback.');")
        Finally

        End Try
    End Sub

    Protected Sub grdOptions_RowCreated(sender As Object, e As GridViewRowEventArgs) Handles grdOptions.RowCreated

    End Sub

    Protected Sub grdOptions_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles grdOptions.RowDataBound
        Try
            ' Renders the header row inside a thead element instead of the table body.
            If e.Row.RowType = DataControlRowType.Header Then

                e.Row.TableSection = TableRowSection.TableHeader
            End If

        Catch ex As Exception
            Dim _generic As New GenFunction
            _generic.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub



End Class
