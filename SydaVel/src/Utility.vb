' Holds constants and small helpers that the rest of the program shares, with no state between
' calls apart from the runtime's random sequence. The time helpers work as a pair.
' convert_Int_to_TimeOfDay turns a one-based hour column into display text, and buildTimeString
' joins such texts into a comma-separated list of ranges. Other helpers escape text for SQL string
' literals, strip characters from user input, build fixed-length keys, format phone numbers and
' report file sizes in megabytes.
Option Strict On
Option Explicit On

Public Module Utility

#Region "  Constants  "

    ''' <summary>
    ''' Hour columns are one-based: column 1 is the midnight-to-1am hour, column 13 starts at noon
    ''' and column 24 is the 11pm hour.
    ''' </summary>
    Public Const COL_12AM As Short = 1
    Public Const COL_12_NOON As Short = 13
    Public Const COL_11PM As Short = 24

    Public Const PRIMARY_KEY_LENGTH As Short = 20
    Public Const BACNET_TEXT_FLAG As String = "bacnet"

    ''' <summary>
    ''' The three dollar places and two cents places in the mask match the two length limits below.
    ''' </summary>
    Public Const RATE_INPUT_MASK As String = "99#.99"
    Friend Const MAX_LENGTH_RATE_DOLLARS_COMPONENT As Short = 3 'xxx
    Friend Const MAX_LENGTH_RATE_CENTS_COMPONENT As Short = 2   'xx

    Public Const TBL_ACTIVITY_AUDIT As String = "10"
    Public Const TBL_ADDRESS As String = "06"
    Public Const TBL_BILLINGRATE As String = "11"
    Public Const TBL_BILLINGUNITS As String = "18"
    Public Const TBL_CONFIGURATION As String = "00"
    Public Const TBL_CONTROL_TYPE As String = "17"
    Public Const TBL_EXECUTED_OVERRIDES As String = "01"
    Public Const TBL_HOLIDAYS As String = "16"
    Public Const TBL_PENDING_OVERRIDES As String = "19"
    Public Const TBL_SCHEDULE As String = "02"
    Public Const TBL_SCHEDULE_SEGMENTS As String = "12"
    Public Const TBL_SCHEDULE_STATE As String = "22"
    Public Const TBL_SITE As String = "04"
    Public Const TBL_STATE_PROVINCE_COUNTRY As String = "05"
    Public Const TBL_STATUS As String = "24"
    Public Const TBL_TENANT As String = "15"
    Public Const TBL_USER As String = "14"
    Public Const TBL_ZONE As String = "03"
    Public Const TBL_WEB_SESSIONS As String = "23"
    Public Const TBL_ETHERLINK_EVENTS As String = "25"
    Public Const TBL_CHANGE_TRACKER As String = "26"
    Public Const PK_RECURRING_REQUEST As String = "27"
    Public Const TBL_BACNET_DEVICES As String = "68"

    ''' <summary>
    ''' These are the values CShort gives for True and False in VB.
    ''' </summary>
    Public Const BOOL_DB_YES As Short = -1
    Public Const BOOL_DB_NO As Short = 0
    ''' <summary>
    ''' Days run 1 to 7 from Monday, with 8 for holidays. System.DayOfWeek numbers Sunday as 0, so
    ''' the two cannot be swapped without mapping.
    ''' </summary>
    Friend Const MONDAY As Short = 1
    Friend Const TUESDAY As Short = 2
    Friend Const WEDNESDAY As Short = 3
    Friend Const THURSDAY As Short = 4
    Friend Const FRIDAY As Short = 5
    Friend Const SATURDAY As Short = 6
    Friend Const SUNDAY As Short = 7
    Friend Const HOLIDAY As Short = 8
    Friend Const OCCUPIED_PK As String = "220F3B7965544F388BCD"
    Friend Const UNOCC_PK As String = "2290897FF2B94B8795EB"

    Public Const LAST_ASI_CONTROLS_DEVICE As Short = 3

#End Region

#Region " Functions "

    ''' <summary>
    ''' Doubling each single quote lets the text sit inside a quoted SQL literal. Surrounding spaces
    ''' are trimmed first.
    ''' </summary>
    Friend Function SQL_Encode(ByVal aString As String) As String
        aString = Trim(aString)
        Return Replace(aString, "'", "''")
    End Function

    ''' <summary>
    ''' Joins the prefix, the hex of a random factor (Hex rounds the Double to a whole number) and
    ''' the hex of milliseconds since 1970 times that factor. The result is then brought to exactly
    ''' PRIMARY_KEY_LENGTH characters.
    ''' </summary>
    Friend Function CreatePrimaryKey(ByVal sTablePrefix As String) As String
        Dim iRnd As Double
        Dim dNow As Double
        Dim sPK As String
        Dim cPadding As Char

        ' Get a random number.
        iRnd = (65535 - 1) * Rnd() + 0.123456789

        ' Get time (in milliseconds) since 1/1/1970.
        dNow = (Now().ToOADate - New Date(1970, 1, 1).ToOADate) * 24 * 60 * 60 * 1000

        ' Multiply the "now" by a random number
        dNow = dNow * iRnd

        ' Return the primary key.
        sPK = sTablePrefix & Hex(iRnd) & Hex(dNow)

        ' A short key is padded on the right with "A", and a long one is cut to its first 20
        ' characters, so every key is 20 long.
        cPadding = Convert.ToChar("A")
        If Len(sPK) < PRIMARY_KEY_LENGTH Then
            sPK = sPK.PadRight(PRIMARY_KEY_LENGTH, cPadding)
        ElseIf Len(sPK) > PRIMARY_KEY_LENGTH Then
            sPK = sPK.Substring(0, PRIMARY_KEY_LENGTH)
        End If

        Return sPK

    End Function

    Public Function convert_Int_to_TimeOfDay(ByVal iTime As Integer) As String
        Dim intHour As Integer

        ' We have to decrement the value passed in because string values go
        ' by the actual hour of the day, 0=12mn, 12=noon, etc.  They don't go
        ' this way in the database.  We store 0 as the 00:00-01:00 frame in
        ' the DB.  So 00:00-1:00 is represented as 1 in the database.
        ' (Remember to convert back to database values before committing this
        ' integer to the database for time fields.)
        intHour = iTime - 1

        ' Example: 15 gives intHour 14, and 14 - 12 = 2, so the result is " 2pm". Values 2 to 10
        ' and 14 to 22 get a leading space, so single-digit hours line up with "10am" to "11pm".
        ' Values outside 1 to 24 are not rejected.
        If iTime < COL_12_NOON Then
            If iTime = COL_12AM Then
                Return "12 Mdnt"
            Else
                If iTime < 11 Then
                    Return " " & Format(intHour, "0") & "am"
                Else
                    Return Format(intHour, "00") & "am"
                End If
            End If
        Else
            If iTime = COL_12_NOON Then
                Return "12 Noon"
            Else
                If iTime < 23 Then
                    Return " " & Format(intHour - 12, "0") & "pm"
                Else
                    Return Format(intHour - 12, "00") & "pm"
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' An iStart of -1 or below leaves sTimes unchanged. An iEnd of -1 ends the range at "12
    ''' Midnight". Example: an empty string with 9 and 18 becomes " 8am to  5pm", and a later call
    ''' adds ", " before the next range.
    ''' </summary>
    Public Sub buildTimeString(ByRef sTimes As String, ByVal iStart As Integer, ByVal iEnd As Integer)

        If iStart > -1 Then
            If sTimes <> "" Then
                sTimes = sTimes & ", " & convert_Int_to_TimeOfDay(iStart) & " to "
            Else
                sTimes = sTimes & convert_Int_to_TimeOfDay(iStart) & " to "
            End If

            If iEnd = -1 Then
                sTimes = sTimes & "12 Midnight"
            Else
                sTimes = sTimes & convert_Int_to_TimeOfDay(iEnd)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes \ / * : ? &lt; &gt; | and both quote characters. Other text is left as it is.
    ''' </summary>
    Friend Function Clean_FileName_Input(ByVal strIn As String) As String
        ' Replace invalid characters with empty strings.
        Return System.Text.RegularExpressions.Regex.Replace(strIn, "[\\\/\*\:\?\<\>\|\x22\']", "")
    End Function

    Friend Function Clean_Input(ByVal strIn As String) As String
        ' Keeps only word characters (letters, digits, underscore) and whitespace.
        Return System.Text.RegularExpressions.Regex.Replace(strIn, "[^\w\s]", "")
    End Function

    ''' <summary>
    ''' The whole number of megabytes sets how many decimals are kept. Example: 5,500,000 bytes
    ''' gives 5371 KB and 5 whole MB, so the result is rounded to one decimal: 5.2. FileInfo.Length
    ''' throws if the file does not exist.
    ''' </summary>
    Friend Function GetFileSizeMB(ByVal strFile As String) As Double

        Dim fi As New IO.FileInfo(strFile)

        Dim intKb As Integer = CInt(fi.Length \ 1024)
        Dim intMb As Integer = CInt(Fix(intKb / 1024))
        Dim Leng As Integer = intMb.ToString.Length
        Return Math.Round(intKb / 1024, Leng)

    End Function

    ''' <summary>
    ''' A DBNull code is False. Any other value must convert to Long, and only 1 gives True.
    ''' </summary>
    Public Function isASIC1Device(ByVal iCode As Object) As Boolean

        If IsDBNull(iCode) Then
            Return False
        Else
            Return (CLng(iCode) = 1)
        End If

    End Function

    ''' <summary>
    ''' Builds "(AAA) BBB-CCCC" from right to left, taking input characters from the end. Non-digit
    ''' characters are copied as they are, so the input should be digits only.
    ''' </summary>
    Public Function getPhoneFormat(inputString As String) As String

        Dim cleanString As String = ""
        Dim strPhone As String = ""
        Dim i As Integer = 0
        Dim loc As Integer = 13
        Const Char_OpenParen As String = "("
        Const Char_CloseParen As String = ")"
        Const Char_Dash As String = "-"
        Const Char_Space As String = " "

        If inputString IsNot Nothing Then strPhone = inputString

        i = strPhone.Length - 1
        ' loc counts down from 13 to 0, one step per output character. Example: "5551234" gives "(
        ' ) 555-1234", because missing leading digits become spaces. Characters beyond the last
        ' ten are dropped.
        Do
            Select Case loc
                Case Is > 9
                    If i >= 0 Then
                        cleanString = strPhone(i) & cleanString
                        i -= 1
                    Else
                        cleanString = Char_Space & cleanString
                    End If
                Case 9
                    cleanString = Char_Dash & cleanString
                Case Is > 5 ' "999"
                    If i >= 0 Then
                        cleanString = strPhone(i) & cleanString
                        i -= 1
                    Else
                        cleanString = Char_Space & cleanString
                    End If
                Case 5
                    cleanString = Char_Space & cleanString
                Case 4
                    cleanString = Char_CloseParen & cleanString
                Case Is > 0 ' "999"
                    If i >= 0 Then
                        cleanString = strPhone(i) & cleanString
                        i -= 1
                    Else
                        cleanString = Char_Space & cleanString
                    End If
                Case 0
                    cleanString = Char_OpenParen & cleanString
                    Exit Do
                Case Else
            End Select
            loc -= 1
        Loop While loc >= 0

        Return cleanString

    End Function


#End Region

End Module
