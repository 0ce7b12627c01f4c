''' <summary>
''' Browser tests of the form's client-side behaviour. They cover patient numbers padded to ten
''' digits with the name looked up, refusals raised on Enter that empty the field, dates from the
''' picker written as dd/MM/yyyy, the room type code set only when a full description matches, and
''' Close going back to sign-in.
''' </summary>
Public Class BrowserScriptTests
    Inherits BrowserTest

    <Fact>
    Public Sub PatientNumberWithoutLeadingZerosShowsTheName()
        SignIn()
        ' 101 padded on the left with zeros to ten characters gives 0000000101, as
        ' PatientNumberConvert does.
        Field("txtPatientNo").SendKeys("101" & Keys.Tab)
        WaitFor(Function(d) Value("txtName") = "Ravi Kumar")
        Assert.Equal("0000000101", Value("txtPatientNo"))
    End Sub

    <Theory>
    <InlineData("999", "Invalid patient ID")>
    <InlineData("103", "Patient already admitted")>
    Public Sub PatientNumberIsRefusedOnEnter(ByVal patNo As String, ByVal refusal As String)
        SignIn()
        ' Enter checks the number at once; a refused number is cleared from the field.
        Field("txtPatientNo").SendKeys(patNo & Keys.Enter)
        Assert.Equal("Warning: " & refusal, Message())
        Assert.Equal("", Value("txtPatientNo"))
    End Sub

    <Fact>
    Public Sub DatePickedInThePickerIsWrittenDayMonthYear()
        SignIn()
        Field("txtResDate").Click()
        WaitFor(Function(d) d.FindElement(By.CssSelector(".xdsoft_datetimepicker .xdsoft_next")).Displayed)
        Driver.FindElement(By.CssSelector(".xdsoft_datetimepicker .xdsoft_next")).Click()
        Dim nextMonth As Date = Date.Today.AddMonths(1)
        ' Day cells are rebuilt after the month changes, so the click is retried until it lands.
        ' data-month counts from zero, so a next month of March is 2.
        WaitFor(Function(d)
                    d.FindElement(By.CssSelector($".xdsoft_datetimepicker td[data-date='15'][data-month='{nextMonth.Month - 1}']")).Click()
                    Return True
                End Function)
        Assert.Equal(New Date(nextMonth.Year, nextMonth.Month, 15).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture), Value("txtResDate"))
    End Sub

    <Fact>
    Public Sub RoomTypeTextMatchingNoRoomTypeLeavesNoCode()
        SignIn()
        ' A partial description leaves the hidden code empty; only the full text Private Room sets
        ' RT02.
        Field("txtRoomType").SendKeys("Private")
        Assert.Equal("", Value("HdRoomtypeCode"))
        Field("txtRoomType").SendKeys(" Room")
        Assert.Equal("RT02", Value("HdRoomtypeCode"))
    End Sub

    <Fact>
    Public Sub CloseLeavesTheForm()
        SignIn()
        Field("btnClose").Click()
        Assert.True(WaitFor(Function(d) d.Url.EndsWith("/Login.aspx")))
    End Sub
End Class
