''' <summary>
''' Browser tests of the room booking form: each one signs in, works the page through Selenium,
''' reads alerts with Message and checks the stored rows with Query. Seeded bookings come from
''' Booking at their own day offsets (10, 11, 12, 20, 21), so a row made by one test never lands on
''' the date another test checks. Save goes to insert mode for a new form and to update mode for a
''' booking opened by Slno, and Delete only marks the row cancelled. Rights decide whether Save and
''' Delete are rendered at all.
''' </summary>
Public Class BookingFormTests
    Inherits BrowserTest

    <Fact>
    Public Sub SignInOpensNewBookingFormFromTheDatabase()
        SignIn()
        ' Options are checked in order, a placeholder first and then names sorted, as
        ' GetDoctorList orders by doc_name.
        Assert.Equal({"---- Select ----", "Dr. Priya Menon", "Dr. Suresh Nair"}, Field("ddlDoctor").FindElements(By.TagName("option")).Select(Function(o) o.Text))
        Assert.Equal({"---- Select ----", "Observation", "Surgery"}, Field("ddlReason").FindElements(By.TagName("option")).Select(Function(o) o.Text))
        ' A new form defaults both the reservation date and the date label to today in dd/MM/yyyy.
        Assert.Equal(DateText(0), Value("txtResDate"))
        Assert.Equal(DateText(0), Field("txtDate").Text)
        ' Delete stays disabled on a new booking, while Save is shown for the admin user.
        Assert.False(Field("btnDelete").Enabled)
        Assert.True(Field("btSave").Displayed)
    End Sub

    ' Room type picked by its description: its code is what Save stores.
    <Fact>
    Public Sub SaveNewBookingWritesTheRow()
        SignIn()
        ' Tab leaves the field and starts the name lookup; WaitFor polls until the name arrives.
        Field("txtPatientNo").SendKeys("0000000101" & Keys.Tab)
        WaitFor(Function(d) Value("txtName") = "Ravi Kumar")
        Field("txtRoomType").SendKeys("Private Room")
        Field("ddlDoctor").FindElement(By.XPath("option[.='Dr. Priya Menon']")).Click()
        Field("ddlReason").FindElement(By.XPath("option[.='Surgery']")).Click()
        Field("txtResDate").Clear()
        Field("txtResDate").SendKeys(DateText(3))
        Field("btSave").Click()
        Assert.Equal("Info: Data Saved Successfully", Message())
        ' The date is bound as today plus 3 with no time, matching the time-free date that
        ' SaveRoomBooking stores.
        Dim row As DataRow = Query("SELECT * FROM room_booking WHERE PT_NO = '0000000101' AND BKD_BOOKING = ?", Date.Today.AddDays(3)).Rows(0)
        ' Six values are joined with spaces; the last is BKC_CANCEL, which is empty on a new
        ' booking, hence the trailing space. RT02, D02 and RS01 are the codes the test expects for
        ' Private Room, Dr. Priya Menon and Surgery.
        Assert.Equal("Ravi Kumar RT02 D02 RS01 H01 ", String.Join(" ", row("PTC_PTNAME"), row("RT_CODE"), row("do_code"), row("RS_CODE"), row("HO_CODE"), row("BKC_CANCEL")))
        ' After the save the form resets, so the patient number empties.
        WaitFor(Function(d) Value("txtPatientNo") = "")
    End Sub

    <Fact>
    Public Sub OpenExistingBookingFillsTheForm()
        Dim slno As String = Booking(10)
        SignIn()
        OpenBooking(slno)
        ' The doctor and reason lists hold codes as values, so D01 and RS02 are compared, not
        ' their texts.
        Assert.Equal({"0000000102", "Anita Das", "General Ward", "D01", "RS02", DateText(10)},
                     {Value("txtPatientNo"), Value("txtName"), Value("txtRoomType"), Value("ddlDoctor"), Value("ddlReason"), Value("txtResDate")})
        ' An opened booking locks the patient number, enables Delete, disables Clear and hides the
        ' cancel label because BKC_CANCEL is not C.
        Assert.False(Field("txtPatientNo").Enabled)
        Assert.True(Field("btnDelete").Enabled)
        Assert.False(Field("btnClear").Enabled)
        Assert.False(Field("cancelLBL").Displayed)
    End Sub

    <Fact>
    Public Sub UpdateBookingKeepingItsDate()
        Dim slno As String = Booking(11)
        SignIn()
        OpenBooking(slno)
        Field("ddlDoctor").FindElement(By.XPath("option[.='Dr. Priya Menon']")).Click()
        Field("btSave").Click()
        Assert.Equal("Info: Data Updated Successfully", Message())
        Assert.Equal("D02", Query("SELECT do_code FROM room_booking WHERE BK_SLNO = ?", slno).Rows(0)(0).ToString())
    End Sub

    <Fact>
    Public Sub CancelBookingKeepsTheRowMarked()
        Dim slno As String = Booking(12)
        SignIn()
        OpenBooking(slno)
        ' Cancelling marks the row with C and keeps it; reopening it shows the cancel label and
        ' disables both Save and Delete.
        Field("btnDelete").Click()
        Assert.Equal("Info: Data deleted successfully", Message())
        Assert.Equal("C", Query("SELECT BKC_CANCEL FROM room_booking WHERE BK_SLNO = ?", slno).Rows(0)(0).ToString())
        OpenBooking(slno)
        Assert.True(Field("cancelLBL").Displayed)
        Assert.False(Field("btSave").Enabled)
        Assert.False(Field("btnDelete").Enabled)
    End Sub

    ''' <summary>
    ''' Each case sets the fields by script, which skips the key and picker events, so the refusal
    ''' comes from the Save handling. Doctor 0 is the placeholder, -1 days gives yesterday, and the
    ''' last case meets the booking seeded on day 20.
    ''' </summary>
    <Theory>
    <InlineData("", "RT01", "D01", 20, "Please enter patient ID")>
    <InlineData("0000000999", "RT01", "D01", 20, "Invalid patient ID")>
    <InlineData("0000000103", "RT01", "D01", 20, "Patient already admitted")>
    <InlineData("0000000102", "", "D01", 20, "Please select  room type")>
    <InlineData("0000000102", "RT01", "0", 20, "Please select Doctor")>
    <InlineData("0000000102", "RT01", "D01", -1, "Cannot Book for Previous Date")>
    <InlineData("0000000102", "RT01", "D01", 20, "Patient already Booked for this Date")>
    Public Sub SaveIsRefused(ByVal patNo As String, ByVal roomTypeCode As String, ByVal doctorCode As String, ByVal daysFromToday As Integer, ByVal refusal As String)
        ' This booking is what makes patient 0000000102 already booked on day 20.
        Booking(20)
        ' The count is taken after seeding, so a refused save must leave it unchanged.
        Dim rows As Object = Query("SELECT COUNT(*) FROM room_booking").Rows(0)(0)
        SignIn()
        Driver.ExecuteScript("$('#txtPatientNo').val(arguments[0]); $('#HdRoomtypeCode').val(arguments[1]); $('#ddlDoctor').val(arguments[2]); $('#txtResDate').val(arguments[3]);",
                             patNo, roomTypeCode, doctorCode, DateText(daysFromToday))
        Field("btSave").Click()
        Assert.Equal("Warning: " & refusal, Message())
        Assert.Equal(rows, Query("SELECT COUNT(*) FROM room_booking").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheForm()
        SignIn()
        Driver.ExecuteScript("$('#txtPatientNo').val('0000000101'); $('#txtRoomType').val('General Ward'); $('#HdRoomtypeCode').val('RT01'); $('#txtResDate').val('');")
        Field("btnClear").Click()
        ' Clear refills the date with today, so waiting for a non-empty date waits for the reset
        ' to finish.
        WaitFor(Function(d) Value("txtResDate") <> "")
        ' hdSaveMode returns to S, the insert mode of SaveRoomBooking.
        Assert.Equal({"", "", "", DateText(0), "S"}, {Value("txtPatientNo"), Value("txtRoomType"), Value("HdRoomtypeCode"), Value("txtResDate"), Value("hdSaveMode")})
    End Sub

    <Fact>
    Public Sub UserWithAddRightOnlyCannotEditOrDelete()
        Dim slno As String = Booking(21)
        ' The clerk user is expected to hold the add right only.
        SignIn("clerk")
        Assert.True(Field("btSave").Displayed)
        OpenBooking(slno)
        ' FindElements is empty because the buttons are not rendered at all, not merely disabled.
        Assert.Empty(Driver.FindElements(By.Id("btSave")))
        Assert.Empty(Driver.FindElements(By.Id("btnDelete")))
    End Sub
End Class
