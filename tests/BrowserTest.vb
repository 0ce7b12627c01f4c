<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives Debian's chromium against the site that run.sh started, and reads the database back.
Public MustInherit Class BrowserTest
    Implements IDisposable

    ''' <summary>
    ''' Address of the site under test, local on port 8080.
    ''' </summary>
    Protected Const Site As String = "http://127.0.0.1:8080/"
    Protected ReadOnly Driver As ChromeDriver

    Protected Sub New()
        Dim options As New ChromeOptions() With {.BinaryLocation = "/usr/bin/chromium"}
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-background-networking",
                             "--disable-component-update", "--disable-sync", "--no-first-run")
        ' Chromium and chromedriver are taken from /usr/bin and run headless without a sandbox;
        ' each test class instance gets its own browser.
        Driver = New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Quit ends the browser and the driver process that each test started.
        Driver.Quit()
    End Sub

    Protected Function Field(ByVal id As String) As IWebElement
        Return Driver.FindElement(By.Id(id))
    End Function

    Protected Function WaitFor(Of T)(ByVal condition As Func(Of IWebDriver, T)) As T
        Dim wait As New WebDriverWait(Driver, TimeSpan.FromSeconds(20))
        ' Stale elements and missing alerts are retried, not failed, until the 20 seconds run out.
        wait.IgnoreExceptionTypes(GetType(NoAlertPresentException), GetType(StaleElementReferenceException))
        Return wait.Until(condition)
    End Function

    ' Signs in through the stand-in and waits for the new-booking form.
    Protected Sub SignIn(Optional ByVal user As String = "admin")
        Driver.Navigate().GoToUrl(Site & "Login.aspx")
        Field("txtUserCode").SendKeys(user)
        Field("txtHoCode").SendKeys("H01")
        Field("btnSignIn").Click()
        ' Waits for both the form URL and a complete document, so the fields exist before a test
        ' touches them.
        WaitFor(Function(d) d.Url.Contains("IP/RoomBooking.aspx") AndAlso Driver.ExecuteScript("return document.readyState").Equals("complete"))
    End Sub

    ' Waits for the message that the page shows, accepts it and gives its text.
    Protected Function Message() As String
        ' SwitchTo().Alert() throws until an alert opens; WaitFor ignores that and returns it once
        ' it appears.
        Dim alert As IAlert = WaitFor(Function(d) d.SwitchTo().Alert())
        Dim text As String = alert.Text
        alert.Accept()
        Return text
    End Function

    ' A booking of patient 0000000102, made in the database; gives its BK_SLNO.
    Protected Shared Function Booking(ByVal daysFromToday As Integer) As String
        ' The INSERT and the SELECT run in one command; the INSERT gives no result set, so the
        ' first row read holds the new BK_SLNO.
        Return Query("INSERT INTO room_booking (PT_NO, PTC_PTNAME, RT_CODE, do_code, RS_CODE, BKD_BOOKING, BKD_DATE, HO_CODE) " &
                     "VALUES ('0000000102', 'Anita Das', 'RT01', 'D01', 'RS02', ?, NOW(), 'H01'); SELECT LAST_INSERT_ID()", Date.Today.AddDays(daysFromToday)).Rows(0)(0).ToString()
    End Function

    Protected Sub OpenBooking(ByVal slno As String)
        ' The Slno query value makes the form open that booking rather than a new one.
        Driver.Navigate().GoToUrl(Site & "IP/RoomBooking.aspx?Slno=" & slno)
    End Sub

    Protected Function Value(ByVal id As String) As String
        ' The value attribute gives what an input holds now, which Text does not for inputs.
        Return Field(id).GetAttribute("value")
    End Function

    Protected Shared Function DateText(ByVal daysFromToday As Integer) As String
        ' Invariant culture keeps the slashes whatever the machine culture is; for example, 3
        ' gives today plus three days as dd/MM/yyyy.
        Return DateTime.Today.AddDays(daysFromToday).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
    End Function

    Protected Shared Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim dt As New DataTable()
        ' Connects straight to the local emr database, not through the site's EMR setting, so
        ' seeding and checks use their own connection.
        Using con As New MySqlConnection("Server=127.0.0.1;Database=emr;User ID=emr;Password=emr")
            Dim cmd As New MySqlCommand(sql, con)
            For Each v As Object In values
                ' Values are added unnamed in the order given, matched to the ? markers in that
                ' order.
                cmd.Parameters.Add(New MySqlParameter() With {.Value = v})
            Next
            con.Open()
            dt.Load(cmd.ExecuteReader())
        End Using
        Return dt
    End Function
End Class
