Imports Cylaza.Sysatro.CAS.SqlDataLayer

Namespace Cylaza.Sysatro.CAS.Core
    Public Class IPAdmissionBLL
        ''' <summary>
        ''' Shared head of the booking queries; callers append their condition after WHERE. The
        ''' inner join leaves out bookings whose RT_CODE has no room_type row. Both dates come back
        ''' as dd/mm/yyyy text, and BK_STATUS is Cancelled only when BKC_CANCEL is C, otherwise
        ''' empty.
        ''' </summary>
        Private Const BookingSelect As String = "SELECT b.BK_SLNO, b.PT_NO, b.PTC_PTNAME, b.RT_CODE, r.RTC_DESC, b.do_code, b.RS_CODE, " &
            "DATE_FORMAT(b.BKD_BOOKING, '%d/%m/%Y') BKD_BOOKING, DATE_FORMAT(b.BKD_DATE, '%d/%m/%Y') BKD_DATE, b.BKC_CANCEL, " &
            "IF(b.BKC_CANCEL = 'C', 'Cancelled', '') BK_STATUS FROM room_booking b JOIN room_type r ON r.RT_CODE = b.RT_CODE WHERE "

        ''' <summary>
        ''' Room types of one hospital, code and description, sorted by description.
        ''' </summary>
        Public Function GetRoomType(ByVal hoCode As String) As DataTable
            Return SqlHelper.GetTable("SELECT RT_CODE, RTC_DESC FROM room_type WHERE HO_CODE = ? ORDER BY RTC_DESC", hoCode)
        End Function

        Public Function GetDoctorList(ByVal hoCode As String) As DataTable
            Return SqlHelper.GetTable("SELECT do_code, doc_name FROM doctor WHERE HO_CODE = ? ORDER BY doc_name", hoCode)
        End Function

        ''' <summary>
        ''' Unlike room types and doctors, reasons are not filtered by hospital.
        ''' </summary>
        Public Function GetAdmissionReason() As DataTable
            Return SqlHelper.GetTable("SELECT RS_CODE, RSC_DESC FROM admission_reason ORDER BY RSC_DESC")
        End Function

        Public Function GetPatientName(ByVal patNo As String) As String
            Dim dt As DataTable = SqlHelper.GetTable("SELECT PTC_PTNAME FROM patient WHERE PT_NO = ?", patNo)
            ' Gives empty text, not Nothing, when no patient has that number; the number is
            ' compared as given, with no padding here.
            Return If(dt.Rows.Count > 0, dt.Rows(0).Item("PTC_PTNAME").ToString(), "")
        End Function

        'Current admissions of the patient.
        Public Function GetPatientCount(ByVal patNo As String) As Integer
            ' COUNT(*) always yields one row, so Rows(0) exists; a patient with no ip_admission
            ' rows gives 0.
            Return CInt(SqlHelper.GetTable("SELECT COUNT(*) FROM ip_admission WHERE PT_NO = ?", patNo).Rows(0).Item(0))
        End Function

        'Bookings of the patient on that date that are not cancelled, leaving out booking slno.
        Public Function checkRoomBooking(ByVal patNo As String, ByVal resDate As DateTime, ByVal slno As String) As Integer
            ' Val turns the slno text into a number, so a booking being edited is not counted
            ' against itself. resDate.Date drops the time to match what SaveRoomBooking stores.
            Return CInt(SqlHelper.GetTable("SELECT COUNT(*) FROM room_booking WHERE PT_NO = ? AND BKD_BOOKING = ? AND BKC_CANCEL <> 'C' AND BK_SLNO <> ?",
                                           patNo, resDate.Date, Val(slno)).Rows(0).Item(0))
        End Function

        'mode S inserts a booking, E updates booking slno, D cancels it.
        Public Function SaveRoomBooking(ByVal patNo As String, ByVal patName As String, ByVal roomTypeCode As String, ByVal doctorCode As String,
                                        ByVal reasonCode As String, ByVal resDate As DateTime, ByVal hoCode As String, ByVal loginDate As DateTime,
                                        ByVal mode As String, ByVal slno As String) As Boolean
            ' A mode other than S, E or D reaches Return False without touching the database.
            Select Case mode
                Case "S"
                    ' A new row gets the time-free booking date, loginDate as BKD_DATE and the
                    ' hospital; the result is True when a row is inserted.
                    Return SqlHelper.Execute("INSERT INTO room_booking (PT_NO, PTC_PTNAME, RT_CODE, do_code, RS_CODE, BKD_BOOKING, BKD_DATE, HO_CODE) VALUES (?, ?, ?, ?, ?, ?, ?, ?)",
                                             patNo, patName, roomTypeCode, doctorCode, reasonCode, resDate.Date, loginDate, hoCode) > 0
                Case "E"
                    ' Editing leaves BKD_DATE, HO_CODE and BKC_CANCEL as they were.
                    Return SqlHelper.Execute("UPDATE room_booking SET PT_NO = ?, PTC_PTNAME = ?, RT_CODE = ?, do_code = ?, RS_CODE = ?, BKD_BOOKING = ? WHERE BK_SLNO = ?",
                                             patNo, patName, roomTypeCode, doctorCode, reasonCode, resDate.Date, slno) > 0
                Case "D"
                    ' Cancelling keeps the row and only marks it, so lists still show it as
                    ' Cancelled; the result is False when no row has that slno.
                    Return SqlHelper.Execute("UPDATE room_booking SET BKC_CANCEL = 'C' WHERE BK_SLNO = ?", slno) > 0
            End Select
            Return False
        End Function

        'The booking, with its dates as dd/MM/yyyy text.
        Public Function GetRoomBookingData(ByVal slno As String) As DataTable
            Return SqlHelper.GetTable(BookingSelect & "b.BK_SLNO = ?", slno)
        End Function

        'The hospital's bookings, newest first.
        Public Function GetRoomBookingList(ByVal hoCode As String) As DataTable
            ' Cancelled bookings are included, with their BK_STATUS.
            Return SqlHelper.GetTable(BookingSelect & "b.HO_CODE = ? ORDER BY b.BK_SLNO DESC", hoCode)
        End Function
    End Class
End Namespace
