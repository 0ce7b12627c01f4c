''' <summary>
''' Checks the path from the form to the bookings list and back. A booking seeded 30 days ahead
''' appears in the hospital's list as a link named by its BK_SLNO. Following the link reopens the
''' form on that booking, seen when the hidden hdSlno takes its number and the patient and date
''' fields fill in.
''' </summary>
Public Class RoomBookingSearchTests
    Inherits BrowserTest

    <Fact>
    Public Sub SearchListsBookingAndOpensIt()
        Dim slno As String = Booking(30)
        SignIn()
        Field("btnSearch").Click()
        WaitFor(Function(d) d.Url.EndsWith("IP/RoomBookingSearch.aspx"))
        Driver.FindElement(By.LinkText(slno)).Click()
        ' The hidden slno field being set shows the opened form is in edit mode for that booking.
        WaitFor(Function(d) Value("hdSlno") = slno)
        Assert.Equal({"0000000102", DateText(30)}, {Value("txtPatientNo"), Value("txtResDate")})
    End Sub
End Class
