' Assembles an iCalendar (.ics) text and writes it to a file. FILEWRITE_ics joins a VCALENDAR
' header from GetHeaderString_ics, the result of the module-level GetEventString and a closing
' line, then writes the whole string in one call. The header takes its calendar name and its
' single-rule VTIMEZONE block from the module's FR_STR_SCRIPT_* fields. The shared flag
' FR_BOL_CANCELORNOT chooses METHOD in the header and is also passed to the event fragment, so
' callers set these fields before writing. Every fragment after the first starts with vbCrLf
' instead of ending with one, so the pieces join line by line and the file has no trailing line
' break.
Imports System.IO

Module DefineICS
    ''' <summary>
    ''' Holds one calendar event; GetEventString turns its dates, identity, text and sequence fields
    ''' into a VEVENT block.
    ''' </summary>
    Friend Structure VEVENTS
        Public str_original_JID As String
        Public str_original_name As String
        Public str_original_C As String
        Public str_original_R As String
        Public str_original_L As String
        Public str_original_T As String
        Public date_dtStart_Current As Date
        Public date_dtStart_Old As Date
        Public date_dtEnd_Current As Date
        Public date_dtEnd_Old As Date
        Public date_dtStamp As Date
        Public str_UID As String
        Public date_Created As Date
        Public str_Description As String
        Public date_lastModified As Date
        Public str_location As String
        Public int_Sequence As Integer
        Public str_Status As String
        Public str_Summary As String
        Public str_Transp As String
        Public bol_RRULE_USE As Boolean
        Public str_RRULE_FREQ As String
        Public str_RRULE_WKST As String
        Public str_RRULE_UNTIL As Date
        Public str_RRULE_BYDAY As String

        ''' <summary>
        ''' renew is not read. Visual Basic structures cannot declare a parameterless Sub New, so
        ''' this overload is the way to get an instance whose string fields start as "" rather than
        ''' Nothing. Date fields keep their default value.
        ''' </summary>
        Sub New(renew As Boolean)
            str_original_JID = ""
            str_original_name = ""
            str_original_C = ""
            str_original_R = ""
            str_original_L = ""
            str_original_T = ""
            str_UID = ""
            str_Description = ""
            str_location = ""
            str_Status = ""
            str_Summary = ""
            str_Transp = ""
            str_RRULE_FREQ = ""
            str_RRULE_WKST = ""
            str_RRULE_BYDAY = ""
        End Sub
        ''' <summary>
        ''' Use this on an instance made without Sub New(renew). In Visual Basic, a String compared
        ''' with = Nothing is true for both null and "", so every null string field becomes "" and
        ''' values already set are kept. Dates and the integer are not touched.
        ''' </summary>
        Sub Initialize()
            If str_original_JID = Nothing Then str_original_JID = ""
            If str_original_name = Nothing Then str_original_name = ""
            If str_original_C = Nothing Then str_original_C = ""
            If str_original_R = Nothing Then str_original_R = ""
            If str_original_L = Nothing Then str_original_L = ""
            If str_original_T = Nothing Then str_original_T = ""
            If str_UID = Nothing Then str_UID = ""
            If str_Description = Nothing Then str_Description = ""
            If str_location = Nothing Then str_location = ""
            If str_Status = Nothing Then str_Status = ""
            If str_Summary = Nothing Then str_Summary = ""
            If str_Transp = Nothing Then str_Transp = ""
            If str_RRULE_FREQ = Nothing Then str_RRULE_FREQ = ""
            If str_RRULE_WKST = Nothing Then str_RRULE_WKST = ""
            If str_RRULE_BYDAY = Nothing Then str_RRULE_BYDAY = ""
        End Sub
        ''' <summary>
        ''' Each VEVENT line is preceded by vbCrLf, so the block can follow the header's last line
        ''' directly. STATUS comes from cancelornot, not from str_Status.
        ''' </summary>
        Friend Function GetEventString(ByVal cancelornot As Boolean) As String
            Dim fr_str_writeToFile As String = vbCrLf & "BEGIN:VEVENT"
            ' The T is not a custom format specifier and is copied as is, so a start at 9:05:30
            ' ends in T090530. The local time is tagged with the script's TZID rather than
            ' converted.
            fr_str_writeToFile &= vbCrLf & "DTSTART;TZID=" & FR_STR_SCRIPT_TZID & ":" & date_dtStart_Current.ToString("yyyyMMddTHHmmss")
            fr_str_writeToFile &= vbCrLf & "DTEND;TZID=" & FR_STR_SCRIPT_TZID & ":" & date_dtEnd_Current.ToString("yyyyMMddTHHmmss")
            ' The trailing Z is also copied literally. ToString does not convert to UTC, so a Date
            ' holding local time is written unchanged with the Z suffix.
            fr_str_writeToFile &= vbCrLf & "DTSTAMP:" & date_dtStamp.ToString("yyyyMMddTHHmmssZ")
            fr_str_writeToFile &= vbCrLf & "UID:" & str_UID
            fr_str_writeToFile &= vbCrLf & "CREATED:" & date_Created.ToString("yyyyMMddTHHmmssZ")
            fr_str_writeToFile &= vbCrLf & "DESCRIPTION:" & str_Description
            fr_str_writeToFile &= vbCrLf & "LAST-MODIFIED:" & date_lastModified.ToString("yyyyMMddTHHmmssZ")
            fr_str_writeToFile &= vbCrLf & "LOCATION:" & str_location
            fr_str_writeToFile &= vbCrLf & "SEQUENCE:" & int_Sequence.ToString()
            If cancelornot Then
                fr_str_writeToFile &= vbCrLf & "STATUS:CANCELLED"
            Else
                fr_str_writeToFile &= vbCrLf & "STATUS:CONFIRMED"
            End If
            fr_str_writeToFile &= vbCrLf & "SUMMARY:" & str_Summary
            fr_str_writeToFile &= vbCrLf & "TRANSP:" & str_Transp
            fr_str_writeToFile &= vbCrLf & "End:VEVENT"
            Return fr_str_writeToFile
        End Function
    End Structure
    Friend FR_DIC_TimeZone As Dictionary(Of String, String)


    Friend FR_STR_SCRIPT_CALNAME As String = "This name must be replaced at the end of test"
    Friend FR_STR_SCRIPT_TZID As String = "Asia/Tokyo"


    ''' <summary>
    ''' Names the VTIMEZONE sub-component. GetHeaderString_ics uses it in both its BEGIN and its End
    ''' line, so the pair always matches.
    ''' </summary>
    Friend FR_STR_SCRIPT_DAYLIGHT_OR_STANDARD As String = "Standard"
    ''' <summary>
    ''' Equal FROM and TO offsets describe a zone with no shift between offsets.
    ''' </summary>
    Friend FR_STR_SCRIPT_TZOFFSETFROM As String = "+0900"
    Friend FR_STR_SCRIPT_TZOFFSETTO As String = "+0900"
    Friend FR_STR_SCRIPT_TZNAME As String = "JST"

    ''' <summary>
    ''' FILEWRITE_ics reads this flag to choose METHOD:CANCEL or METHOD:PUBLISH and passes it to the
    ''' event fragment, so set it before writing.
    ''' </summary>
    Friend FR_BOL_CANCELORNOT As Boolean = False

    ''' <summary>
    ''' Returns the VCALENDAR opening lines and a VTIMEZONE block built from the FR_STR_SCRIPT_*
    ''' fields, with no line break at the end. The caller appends the event text and the closing
    ''' line.
    ''' </summary>
    Private Function GetHeaderString_ics(ByVal cancelornot As Boolean) As String
        Dim fr_str_writeToFile As String = ""
        ''' first scripts 
        fr_str_writeToFile = "BEGIN:VCALENDAR"
        ' Application.ProductVersion puts the running program's version into the product
        ' identifier.
        fr_str_writeToFile &= vbCrLf & "PRODID:-//TorriRel//NorroNix Calendar " & Application.ProductVersion & "//EN"
        fr_str_writeToFile &= vbCrLf & "VERSION:2.0"
        fr_str_writeToFile &= vbCrLf & "CALSCALE:GREGORIAN"
        If cancelornot Then
            fr_str_writeToFile &= vbCrLf & "METHOD:CANCEL"
        Else
            fr_str_writeToFile &= vbCrLf & "METHOD:PUBLISH"
        End If

        fr_str_writeToFile &= vbCrLf & "X-WR-CALNAME:" & FR_STR_SCRIPT_CALNAME
        fr_str_writeToFile &= vbCrLf & "X-WR-TimeZone:" & FR_STR_SCRIPT_TZID


        fr_str_writeToFile &= vbCrLf & "BEGIN:VTIMEZONE"
        fr_str_writeToFile &= vbCrLf & "TZID:" & FR_STR_SCRIPT_TZID
        fr_str_writeToFile &= vbCrLf & "X-LIC-Location:" & FR_STR_SCRIPT_TZID
        fr_str_writeToFile &= vbCrLf & "BEGIN:" & FR_STR_SCRIPT_DAYLIGHT_OR_STANDARD
        fr_str_writeToFile &= vbCrLf & "TZOFFSETFROM:" & FR_STR_SCRIPT_TZOFFSETFROM
        fr_str_writeToFile &= vbCrLf & "TZOFFSETTO:" & FR_STR_SCRIPT_TZOFFSETTO
        fr_str_writeToFile &= vbCrLf & "TZNAME:" & FR_STR_SCRIPT_TZNAME
        fr_str_writeToFile &= vbCrLf & "DTSTART:19700101T000000"
        fr_str_writeToFile &= vbCrLf & "End:" & FR_STR_SCRIPT_DAYLIGHT_OR_STANDARD
        fr_str_writeToFile &= vbCrLf & "End:VTIMEZONE"
        Return fr_str_writeToFile
    End Function

    Private Function GetEventString(ByVal cancelornot As Boolean) As String

    End Function

    ''' <summary>
    ''' New StreamWriter(fpath) creates the file or overwrites an existing one, using UTF-8 by
    ''' default. The whole text is built in memory first and written with a single Write, then Close
    ''' flushes it to disk.
    ''' </summary>
    Friend Function FILEWRITE_ics(ByVal fpath As String) As Integer
        Dim fr_StreamWriter_Object As New StreamWriter(fpath)
        Dim fr_str As String = ""

        fr_str = GetHeaderString_ics(FR_BOL_CANCELORNOT)
        fr_str &= GetEventString(FR_BOL_CANCELORNOT)


        'Write ending of the calender 
        fr_str &= vbCrLf & "End:VCALENDAR"
        fr_StreamWriter_Object.Write(fr_str)
        fr_StreamWriter_Object.Close()

    End Function
End Module
