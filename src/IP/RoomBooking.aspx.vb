Imports Cylaza.Sysatro.CAS.SqlDataLayer
Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core
Imports System.Globalization
Imports System.Web.UI

Partial Class IP_RoomBooking
    Inherits System.Web.UI.Page

    Dim _dt As New DataTable
    Private _genscript As New GenFunction()
    Private _IPAdmissionBLL As New IPAdmissionBLL()

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on every request, postbacks included, so the picker script is emitted again with
        ' each response.
        _genscript.RunScript(Me, " DrawPicker();", True)
        ' Lists, defaults and the room-type script are built only on the first request. Postbacks
        ' rely on view state for the dropdowns and leave _dt empty.
        If Not IsPostBack Then
            Dim _dtDoctor As DataTable
            Dim _dtReason As DataTable
            Dim hocode As String = CType(Session.Item("HoCode"), String)
            ' A non-empty Slno query value opens an existing booking for editing. In VB an absent
            ' parameter (Nothing) compares equal to "", so it takes the new-booking branch.
            If Request("Slno") <> "" Then
                Dim _dtRoomBooking As DataTable = _IPAdmissionBLL.GetRoomBookingData(Request("Slno"))
                _dt = _IPAdmissionBLL.GetRoomType(hocode)
                _dtDoctor = _IPAdmissionBLL.GetDoctorList(hocode)
                ddlDoctor.DataSource = _dtDoctor
                ddlDoctor.DataTextField = "doc_name"
                ddlDoctor.DataValueField = "do_code"
                ddlDoctor.DataBind()
                ' The placeholder goes in after binding so it sits at index 0 with value "0".
                ' btSave_Click reads "0" as no choice.
                ddlDoctor.Items.Insert(0, "---- Select ----")
                ddlDoctor.Items.FindByText("---- Select ----").Value = 0

                _dtReason = _IPAdmissionBLL.GetAdmissionReason()
                ddlReason.DataSource = _dtReason
                ddlReason.Items.Add("---- Select ----")
                ddlReason.DataTextField = "RSC_DESC"
                ddlReason.DataValueField = "RS_CODE"
                ddlReason.DataBind()
                ddlReason.Items.Insert(0, "---- Select ----")
                ddlReason.Items.FindByText("---- Select ----").Value = 0
                ' When no row matches the serial, the form keeps its unbound state and no save
                ' mode is set in this branch.
                If _dtRoomBooking.Rows.Count > 0 Then

                    'patient details
                    txtPatientNo.Text = _dtRoomBooking.Rows(0).Item("PT_NO").ToString
                    hdPatNo.Value = _dtRoomBooking.Rows(0).Item("PT_NO").ToString
                    txtName.Text = _dtRoomBooking.Rows(0).Item("PTC_PTNAME").ToString
                    txtRoomType.Text = _dtRoomBooking.Rows(0).Item("RTC_DESC").ToString
                    HdRoomtypeCode.Value = _dtRoomBooking.Rows(0).Item("RT_CODE").ToString
                    txtResDate.Text = _dtRoomBooking.Rows(0).Item("BKD_BOOKING").ToString
                    txtDate.Text = _dtRoomBooking.Rows(0).Item("BKD_DATE").ToString
                    hdSlno.Value = _dtRoomBooking.Rows(0).Item("BK_SLNO").ToString

                    ' The stored doctor code has to be among the bound items; otherwise
                    ' DropDownList rejects the value with an exception.
                    ddlDoctor.SelectedValue = _dtRoomBooking.Rows(0).Item("do_code").ToString
                    ' An empty stored reason maps to "0", which selects the placeholder.
                    ddlReason.SelectedValue = If(_dtRoomBooking.Rows(0).Item("RS_CODE").ToString = "", "0", _dtRoomBooking.Rows(0).Item("RS_CODE").ToString)
                    ' "E" is passed through to SaveRoomBooking as the update mode. New bookings
                    ' use "S" and deletes use "D".
                    hdSaveMode.Value = "E"
                    _genscript.RunScript(Me, "$('#txtName').attr('disabled','disabled');", True)
                    _genscript.RunScript(Me, "$('#txtPatientNo').attr('disabled','disabled');", True)
                    ' A booking whose cancel flag is "C" is shown read-only: every input is
                    ' disabled on the client.
                    If _dtRoomBooking.Rows(0).Item("BKC_CANCEL").ToString = "C" Then
                        _genscript.RunScript(Me, "$('#txtName').attr('disabled','disabled');", True)
                        _genscript.RunScript(Me, "$('#txtPatientNo').attr('disabled','disabled');", True)
                        _genscript.RunScript(Me, "$('#txtRoomType').attr('disabled','disabled');", True)
                        _genscript.RunScript(Me, "$('#txtDate').attr('disabled','disabled');", True)
                        _genscript.RunScript(Me, "$('#ddlDoctor').attr('disabled','disabled');", True)
                        _genscript.RunScript(Me, "$('#ddlReason').attr('disabled','disabled');", True)
                        _genscript.RunScript(Me, "$('#txtResDate').attr('disabled','disabled');", True)
                    End If

                    ' In edit mode Delete is enabled and Clear is disabled. For cancelled bookings
                    ' the block below then disables Delete again, and Save too.
                    _genscript.RunScript(Me, "$('#btnDelete').removeAttr('disabled','disabled');", True)
                    _genscript.RunScript(Me, "$('#btnClear').attr('disabled','disabled');", True)

                    If _dtRoomBooking.Rows(0).Item("BKC_CANCEL").ToString = "C" Then
                        cancelLBL.Style.Add("display", "block")
                        _genscript.RunScript(Me, "$('#btnDelete').attr('disabled','disabled');", True)
                        _genscript.RunScript(Me, "$('#btSave').attr('disabled','disabled');", True)
                    End If


                End If
            Else
                _dt = _IPAdmissionBLL.GetRoomType(hocode)
                _dtDoctor = _IPAdmissionBLL.GetDoctorList(hocode)
                ddlDoctor.DataSource = _dtDoctor
                ddlDoctor.DataTextField = "doc_name"
                ddlDoctor.DataValueField = "do_code"
                ddlDoctor.DataBind()
                ddlDoctor.Items.Insert(0, "---- Select ----")
                ddlDoctor.Items.FindByText("---- Select ----").Value = 0

                _dtReason = _IPAdmissionBLL.GetAdmissionReason()
                ddlReason.DataSource = _dtReason
                ddlReason.Items.Add("---- Select ----")
                ddlReason.DataTextField = "RSC_DESC"
                ddlReason.DataValueField = "RS_CODE"
                ddlReason.DataBind()
                ddlReason.Items.Insert(0, "---- Select ----")
                ddlReason.Items.FindByText("---- Select ----").Value = 0

                ' Both dates default to today in dd/MM/yyyy, the same pattern that btSave_Click
                ' and btnDelete_Click parse.
                txtResDate.Text = System.DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
                txtDate.Text = _genscript.GetDateString(DateTime.Now.Date, "dd/MM/yyyy")
                ' "S" marks a new booking for SaveRoomBooking.
                hdSaveMode.Value = "S"
                _genscript.RunScript(Me, "$('#btnDelete').attr('disabled','disabled');", True)
                _genscript.RunScript(Me, "$('#btnClear').removeAttr('disabled','disabled');", True)
            End If
            ' Sends room types to the client as a JSON object mapping RT_CODE to RTC_DESC. For
            ' example, rows (R1, General) and (R2, Ward) give {"R1":"General","R2":"Ward"}. A
            ' repeated RT_CODE makes ToDictionary throw.
            _genscript.RunScript(Me, "SetRoomTypes(" & New System.Web.Script.Serialization.JavaScriptSerializer().Serialize(_dt.Rows.Cast(Of DataRow).ToDictionary(Function(r) r("RT_CODE").ToString, Function(r) r("RTC_DESC").ToString)) & ");", True)
        End If

        ' Runs on every request, before any button handler, because Load comes before control
        ' events. Visibility therefore reflects hdSlno as it stood before a click handler clears
        ' it.
        EditDelRights()
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order: patient, room type, doctor, reservation date, not in the past,
    ''' no duplicate booking. Each failure shows a warning, focuses the field and returns before
    ''' anything is saved.
    ''' </summary>
    Protected Sub btSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSave.Click
        Dim IsPatientExist As Integer = 0
        Dim _patNo As String = txtPatientNo.Text.Trim
        Dim _name As String = txtName.Text.Trim
        ' The room type code comes from the hidden field, not from the visible text, so typed text
        ' alone does not count as a selection.
        Dim _roomtypeCode As String = HdRoomtypeCode.Value
        Dim _doctorcode As String = ""
        If ddlDoctor.SelectedValue <> "0" Then
            _doctorcode = ddlDoctor.SelectedValue
        End If
        Dim _reasoncode As String = ""
        If ddlReason.SelectedValue <> "0" Then
            _reasoncode = ddlReason.SelectedValue
        End If
        Dim _resDate As String = txtResDate.Text
        Dim dtResDate As DateTime
        ' The reservation date is parsed before the emptiness check at the later step, so an empty
        ' text reaches ConvertToDate first.
        _genscript.ConvertToDate(_resDate, dtResDate, "dd/MM/yyyy")

        Dim hocode As String = CType(Session.Item("HoCode"), String)
        ' The current time is written and then read back with the same pattern and invariant
        ' culture. The AM/PM marker therefore matches the parse format.
        Dim _loginDate As String = System.DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture)
        Dim _loginDt As DateTime
        _genscript.ConvertToDate(_loginDate, _loginDt, "dd/MM/yyyy hh:mm:ss tt")
        Dim _saveMode As String = hdSaveMode.Value


        ' Empty for a new booking. In edit mode it holds the serial loaded in Page_Load.
        Dim _Slno As String = hdSlno.Value


        If _patNo <> "" Then
            ' The normalised number is written back to the textbox, so the user sees the converted
            ' form.
            _patNo = New PatientBLL().PatientNumberConvert(_patNo.Trim())
            txtPatientNo.Text = _patNo
            ' The stored name replaces whatever was typed. An empty result counts as an unknown
            ' patient ID.
            _name = _IPAdmissionBLL.GetPatientName(_patNo)
            If _name = "" Then
                _genscript.RunScript(Me, "ShowError('Warning','Invalid patient ID');", False)
                txtName.Text = " "
                txtPatientNo.Focus()
                Return
            Else
                ' Any nonzero count rejects the patient as already admitted. This check also runs
                ' in edit mode.
                IsPatientExist = _IPAdmissionBLL.GetPatientCount(_patNo.Trim())

                If IsPatientExist <> 0 Then
                    _genscript.RunScript(Me, "ShowError('Warning','Patient already admitted');", False)
                    txtName.Text = ""
                    txtPatientNo.Focus()
                    Return
                End If
                txtName.Text = _name
            End If

        Else
            _genscript.RunScript(Me, "ShowError('Warning','Please enter patient ID');", False)
            txtPatientNo.Focus()
            Return
        End If


        If _roomtypeCode = "" Then
            _genscript.RunScript(Me, "ShowError('Warning','Please select  room type');", False)
            txtRoomType.Focus()
            Return
        End If
        If _doctorcode = "" Then
            _genscript.RunScript(Me, "ShowError('Warning','Please select Doctor');", False)
            ddlDoctor.Focus()
            Return
        End If

        If _resDate = "" Then
            _genscript.RunScript(Me, "ShowError('Warning','Please select  Reservation date');", False)
            txtResDate.Focus()
            Return
        End If


        ' Today is cut to a date by formatting it as dd/MM/yyyy and parsing it back. A reservation
        ' for today passes at any hour; one for yesterday is rejected.
        Dim currentdate = System.DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
        Dim currentDt As DateTime
        _genscript.ConvertToDate(currentdate, currentDt, "dd/MM/yyyy")
        If dtResDate < currentDt Then
            _genscript.RunScript(Me, "ShowError('Warning','Cannot Book for Previous Date');", False)
            txtResDate.Focus()
            Return
        End If

        Dim bookcount As Integer = 0
        ' Receives the patient, date and current serial. Any count above zero blocks the save as a
        ' duplicate booking for that date.
        bookcount = _IPAdmissionBLL.checkRoomBooking(_patNo, dtResDate, _Slno)
        If bookcount > 0 Then
            _genscript.RunScript(Me, "ShowError('Warning','Patient already Booked for this Date');", False)
            Return
        End If


        ' Save is disabled on the client while the request completes. Every outcome branch below
        ' re-enables it.
        _genscript.RunScript(Me, "$('#btSave').attr('disabled','disabled'); ", False)
        Dim IsOk As Boolean

        IsOk = _IPAdmissionBLL.SaveRoomBooking(_patNo, _name, _roomtypeCode, _doctorcode, _reasoncode, dtResDate, hocode, _loginDt, _saveMode, _Slno)
        If _saveMode = "S" Then
            If IsOk Then
                _genscript.RunScript(Me, "ShowError('Info','Data Saved Successfully');", False)
                _genscript.RunScript(Me, "$('#btSave').removeAttr('disabled','disabled');", False)
            Else
                _genscript.RunScript(Me, "ShowError('Warning','Data Could not Saved');", False)
                _genscript.RunScript(Me, "$('#btSave').removeAttr('disabled','disabled');", False)
            End If
        ElseIf _saveMode = "E" Then
            If IsOk Then
                _genscript.RunScript(Me, "ShowError('Info','Data Updated Successfully');", False)
                _genscript.RunScript(Me, "$('#btSave').removeAttr('disabled','disabled');", False)
            Else
                _genscript.RunScript(Me, "ShowError('Warning','Data Could not Updated');", False)
                _genscript.RunScript(Me, "$('#btSave').removeAttr('disabled','disabled');", False)
            End If
        End If
        ' Only a successful save or update resets the form, which also switches it back to
        ' new-booking mode.
        If IsOk Then ClearValues()
    End Sub
    ''' <summary>
    ''' Reads the patient number from the hidden field rather than the textbox. It checks admission
    ''' before validity, so an admitted patient is reported as admitted even when the name lookup
    ''' would also fail.
    ''' </summary>
    Protected Sub btnPatName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPatName.Click

        _genscript.RunScript(Me, "$('#btnDelete').attr('disabled','disabled');", True)
        Dim _patNo As String = hdPatNo.Value
        Dim count As Integer = 0

        _patNo = New PatientBLL().PatientNumberConvert(_patNo.Trim())
        txtPatientNo.Text = _patNo
        count = _IPAdmissionBLL.GetPatientCount(_patNo)
        If count <> 0 Then
            _genscript.RunScript(Me, "ShowError('Warning','Patient already admitted');", False)
            txtPatientNo.Text = ""
            txtPatientNo.Focus()
            Exit Sub
        End If


        Dim checkInvalidId = _IPAdmissionBLL.GetPatientName(_patNo)
        If checkInvalidId = "" Then
            _genscript.RunScript(Me, "ShowError('Warning','Invalid patient ID');", False)
            txtPatientNo.Text = ""
            txtPatientNo.Focus()
            Exit Sub
        End If

        Dim _name As String = _IPAdmissionBLL.GetPatientName(_patNo)
        txtName.Text = _name
        txtRoomType.Focus()
        ' Runs the client dateLoad script once the patient is accepted and the name is filled in.
        _genscript.RunScript(Me, "dateLoad();", False)
    End Sub
    Protected Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        Response.Redirect("../IP/RoomBookingSearch.aspx")
    End Sub
    Protected Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        Dim hocode As String = CType(Session.Item("HoCode"), String)
        Dim _loginDate As String
        Dim dtResDate As DateTime
        _loginDate = System.DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt")
        Dim _loginDt As DateTime
        _genscript.ConvertToDate(_loginDate, _loginDt, "dd/MM/yyyy hh:mm:ss tt")
        Dim IsOk As Boolean
        _genscript.ConvertToDate(txtResDate.Text, dtResDate, "dd/MM/yyyy")
        ' Delete reuses SaveRoomBooking with mode "D". Only the serial, reservation date, hocode
        ' and timestamp carry values; all text fields are blank.
        IsOk = _IPAdmissionBLL.SaveRoomBooking("", "", "", "", "", dtResDate, hocode, _loginDt, "D", hdSlno.Value)

        If IsOk Then
            _genscript.RunScript(Me, "ShowError('Info','Data deleted successfully');", False)
            _genscript.RunScript(Me, "$('#btnClear').removeAttr('disabled','disabled');", False)
            ClearValues()
        Else
            _genscript.RunScript(Me, "ShowError('Warning','Data Could not be deleted');", False)
            ' On failure Delete is re-enabled so the user can retry, and the form keeps its
            ' values.
            _genscript.RunScript(Me, "$('#btnDelete').removeAttr('disabled','disabled');", False)
            Return
        End If

    End Sub

    ''' <summary>
    ''' Returns the page to new-booking state: mode "S", no serial, today's reservation date and
    ''' placeholders selected. Delete is disabled on the client.
    ''' </summary>
    Protected Sub ClearValues()
        txtPatientNo.Text = ""
        txtName.Text = ""
        txtRoomType.Text = ""
        HdRoomtypeCode.Value = ""
        txtResDate.Text = System.DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
        ' The Integer 0 becomes "0", which selects the placeholder inserted in Page_Load.
        ddlDoctor.SelectedValue = 0
        ddlReason.SelectedValue = 0
        hdSaveMode.Value = "S"
        hdSlno.Value = ""
        _genscript.RunScript(Me, "$('#btnDelete').attr('disabled','disabled');", False)
        txtPatientNo.Focus()
    End Sub

    Protected Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        ClearValues()
    End Sub

    ''' <summary>
    ''' Rights are looked up per user, module "IP", screen "ROOMBOOKING" and hocode. With a serial
    ''' present (edit), Save follows Edit and Delete follows Delete. Without one, Save follows Add
    ''' and Delete visibility is left unchanged.
    ''' </summary>
    Private Sub EditDelRights()
        Dim usp As New UserProfileDAL
        Dim rights As UserRightsDto = usp.GetUserRightsByUniqueid(Session.Item("UserCode"), "IP", "ROOMBOOKING", Session.Item("HoCode"))
        If (hdSlno.Value <> "") Then
            If rights.Edit = True Then
                btSave.Visible = True
            Else
                btSave.Visible = False
            End If

            If rights.Delete = True Then
                btnDelete.Visible = True
            Else
                btnDelete.Visible = False
            End If


        Else
            If rights.Add = True Then
                btSave.Visible = True
            Else
                btSave.Visible = False
            End If
        End If

    End Sub 'EditDelRights

End Class
