Module UserLog
	''' <summary>
	''' module level variables to store base user log info
	''' so in case of a program crash we still have
	''' access to this info so we can log the user off
	''' off the system
	''' </summary>
	''' <remarks></remarks>
    Private UserName As String
    ''' <summary>
    ''' UserName and UserComputer are set from Windows in AddCurrentUser. They are the first two
    ''' fields of every entry, and stale entries are found by matching both.
    ''' </summary>
    Private UserComputer As String

    ''' <summary>
    ''' Each log type keeps its own log-on date and time because the application and each module are
    ''' logged on separately. RemoveCurrentUser and LogOffUser rebuild the entry text from these
    ''' values and compare it with the file, so the values must not change between log-on and
    ''' log-off.
    ''' </summary>
    Private LogOnDate As String
    Private LogOnTime As String

    Private CPLogOnDate As String
    Private CPLogOnTime As String

    Private ContactName As String
    Private ContactPhone As String
    Private ContactLoc As String

    ''' <summary>
    ''' These hold the number of the "UserN" key given to this session in the monthly usage log,
    ''' which is how LogOffUser finds the entry again. They stay 0 until LogUserUsage has run for
    ''' that type.
    ''' </summary>
    Private AppUsageLogNumber As Integer
    Private CPUsageLogNumber As Integer
    Private GSCLogOnDate As String
    Private GSCLogOnTime As String
    Private GSCUsageLogNumber As Integer
    Private XTSLogOnDate As String
    Private XTSLogOnTime As String
    Private XTSUsageLogNumber As Integer
    Private APSLogOnDate As String
    Private APSLogOnTime As String
    Private APSUsageLogNumber As Integer
    Private ANSLogOnDate As String
    Private ANSLogOnTime As String
    Private ANSUsageLogNumber As Integer
    Private SSLLogOnDate As String
    Private SSLLogOnTime As String
    Private SSLUsageLogNumber As Integer
    Private PFALogOnDate As String
    Private PFALogOnTime As String
    Private PFAUsageLogNumber As Integer


    'get current windows user name
	Private Declare Function GetUserName Lib "advapi32.dll" Alias _
	 "GetUserNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer

	'get current windows computer name
	Private Declare Function GetComputerName Lib "kernel32" Alias _
	 "GetComputerNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer

	''' <summary>
	''' creates and initializes the log file by writing
	''' the starting log file paramter info to the INI control
	''' section of the log file
	''' </summary>
	''' <param name="LogFileType">log file type designator (application, chempak, GSC)</param>
	''' <param name="LogFilePath">path of the log file (can include drive and UNC)</param>
	''' <param name="LogFileName">name of log file</param>
	''' <param name="LogTypeProtection">the protection mode used to license the software (e.g., HW key, NW Key, Token)</param>
	''' <returns>0-error, -1-ok</returns>
	''' <remarks></remarks>
	Private Function CreateLogFile(ByRef LogFileType As logfileTypeEnum, _
	 ByRef LogFilePath As String, _
	 ByRef LogFileName As String, _
	 ByRef LogTypeProtection As protectmodeEnum) As Integer

		'write log file information to the ini file

		'create the log file if it does not exist
		'and write the initial user log header informtion
		On Error Resume Next
		' Errors are checked by number after each step rather than trapped, so Err must start
		' clear. Error 76 means the path was not found.
		Err.Clear()
		'    'determine if the file exists - if not create it
		Dim intFNum As Integer = FreeFile()
		' Output mode truncates an existing file, so this is only reached when GetLogFilePathName
		' found no file.
		FileOpen(intFNum, LogFilePath, OpenMode.Output)
		If Err.Number = 76 Then 'path not found -- try to create it
			Err.Clear()
			' This assumes LogFilePath ends with a separator followed by LogFileName. For
			' "C:\Logs\AppUser.log" (19 characters) and "AppUser.log" (11), the folder length is
			' 19 - 11 - 1 = 7, giving "C:\Logs".
			Dim intStrLength As Integer = LogFilePath.Length - LogFileName.Length - 1
			Dim strNewPath As String = LogFilePath.Substring(0, intStrLength)
			'create the directory (if it exists, returns without error)
			MkDir(strNewPath)
			If Err.Number Then
				CreateLogFile = 0
				Exit Function
			End If

			FileOpen(intFNum, LogFilePath, OpenMode.Output)
			If Err.Number Then
				CreateLogFile = 0
				Exit Function
			End If
		ElseIf Err.Number Then 'error creating the file so return an error
			CreateLogFile = 0
			Exit Function
		End If

		' The title line sits above every INI section, so it is never read back as a key.
		Select Case LogFileType
			Case logfileTypeEnum.logfileApp
				PrintLine(intFNum, AFTAppName & " Current User Log")
			Case logfileTypeEnum.logfileChempak
				PrintLine(intFNum, "Chempak Data Current User Log")
			Case logfileTypeEnum.logfileGSC
				PrintLine(intFNum, AFTAppName & " GSC Module Current User Log")
			Case logfileTypeEnum.logfileXTS
				PrintLine(intFNum, AFTAppName & " XTS Module Current User Log")
			Case logfileTypeEnum.logfileAPS
				PrintLine(intFNum, AFTAppName & " APS Module Current User Log")
			Case logfileTypeEnum.logfileANS
				PrintLine(intFNum, AFTAppName & " ANS Module Current User Log")
			Case logfileTypeEnum.logfileSSL
				PrintLine(intFNum, AFTAppName & " SSL Module Current User Log")
			Case logfileTypeEnum.logfilePFA
				PrintLine(intFNum, AFTAppName & " PFA Module Current User Log")
		End Select
		PrintLine(intFNum, "")
		' The file must be closed before the profile writes below, which reopen it by path and add
		' the sections after the title line.
		FileClose(intFNum)

		Dim intRet As System.Windows.Forms.DialogResult
		' Only this first write is checked. A 0 here means the file could not be written, and
		' returning 0 makes GetLogFilePathName swap the path for "***error***". Later write
		' results are not checked.
		intRet = WritePrivateProfileString("FILE CONTROL", "Created On", ToSTR(Now()), LogFilePath)

		If intRet = 0 Then
			Dim strMessg As String = "Creating user log file failed - this is typically caused by a write protected file."
			ShowMessage(strMessg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return 0
		End If

		'write some default values
		intRet = WritePrivateProfileString("FILE CONTROL", "Updated On", ToSTR(Now()), LogFilePath)
		intRet = WritePrivateProfileString("FILE CONTROL", "Enable Log", "True", LogFilePath)
		intRet = WritePrivateProfileString("FILE CONTROL", "Require Contact Info", "False", LogFilePath)


        Const strLogTitle As String = "A User Log file is being setup for the first time. This will track the person(s) that are currently using "

        Dim strLogMessg As String = strLogTitle & AFTAppName & "."
        strLogMessg &= vbCrLf & vbCrLf & "Do you want to also enable the Usage Log that tracks " & _
         "the overall usage by recording each user's log-on and log-off date and time?"


		' The answer starts and stays at No, so a new current-user log always starts with "Log All
		' Usage" False. Usage logging stays off until that key is True in the file.
		Dim intAns As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.No
		If intAns = System.Windows.Forms.DialogResult.No Then
			intRet = WritePrivateProfileString("FILE CONTROL", "Log All Usage", "False", LogFilePath)
		Else
			intRet = WritePrivateProfileString("FILE CONTROL", "Log All Usage", "True", LogFilePath)
		End If

		'write the token info
		Select Case LogTypeProtection
			' Serial numbers and user counts start at 0. AddCurrentUser fills them in on log-on
			' when a serial number above 0 is passed.
			Case protectmodeEnum.protectmodeToken
				intRet = WritePrivateProfileString("TOKEN INFO", "Token Serial Number", ToSTR(0), LogFilePath)
				intRet = WritePrivateProfileString("TOKEN INFO", "Max Num Users", ToSTR(0), LogFilePath)
			Case protectmodeEnum.protectmodeHardwareKey
				'no data for this section
			Case protectmodeEnum.protectmodeNetworkKey
				intRet = WritePrivateProfileString("NETKEY INFO", "NetKey Serial Number", ToSTR(0), LogFilePath)
				intRet = WritePrivateProfileString("NETKEY INFO", "Max Num Users", ToSTR(0), LogFilePath)
			Case protectmodeEnum.protectmodeUSBKey
				intRet = WritePrivateProfileString("USB KEY INFO", "Key Serial Number", ToSTR(0), LogFilePath)
				intRet = WritePrivateProfileString("USB KEY INFO", "Max Num Users", ToSTR(0), LogFilePath)
			Case protectmodeEnum.protectmodeELicense
				intRet = WritePrivateProfileString("ELICENSE INFO", "License Code", ToSTR(0), LogFilePath)
				intRet = WritePrivateProfileString("ELICENSE INFO", "Standalone", ToSTR(0), LogFilePath)
		End Select

		' Starting at 0 makes the first appended entry User1.
		intRet = WritePrivateProfileString("CURRENT USER INFO", "Number of Current Users", ToSTR(0), LogFilePath)

		Return -1

	End Function

	''' <summary>
	''' returns the file path and name of the log file based on
	''' the log file type
	''' </summary>
	''' <param name="LogFileType">log file type designator(application, chempak, GSC)</param>
	''' <param name="LogFilePath">[OUT] file path (including drive and UNC,
    ''' but not file name)</param>
	''' <param name="LogTypeProtection">[OUT] Protection mode for this log type (used to read the user users from a .user file)</param>
	''' <param name="YearNumber">optional year of usage log (defaults to current year) -- 
    ''' will be same year as MonthNumber</param>
	''' <param name="MonthNumber">optional month number of usage log (defaults to current month)
    ''' -- will be same month as YearNumber</param>
	''' <param name="CreateFileIfNotFound">[optional - default - True] - determines
    ''' whether the path is built but not created</param>
	''' <remarks></remarks>
	Private Sub GetLogFilePathName(ByRef LogFileType As logfileTypeEnum, _
	 ByRef LogFilePath As String, _
	 ByRef LogTypeProtection As protectmodeEnum, _
	 Optional ByRef YearNumber As Integer = -1, _
	 Optional ByRef MonthNumber As Integer = -1, _
	 Optional ByRef CreateFileIfNotFound As Boolean = True)

		'returns the appropriate log path depending on the
		'log file type. If the log file does not exist, it will
		'be created with the appropriate information depending on
		'the log file type

		If EXE_Mode Then On Error Resume Next

		' Errors are suppressed only when EXE_Mode is set. Otherwise they reach the caller.
		Dim strLogName As String
		Dim intFNum As Integer
		Select Case LogFileType
			Case logfileTypeEnum.logfileApp
				' A positive year and month together select the monthly usage log, and the default
				' -1 selects the current-user log. Format "0#" pads the month, so month 3 gives
				' "03".
				If YearNumber > 0 And MonthNumber > 0 Then
					strLogName = AppName & " Usage " & ToSTR(YearNumber) & "-" & _
					 CStr(Format(MonthNumber, "0#")) & ".Log "
				Else
					strLogName = AppName & "User.log"
				End If

				LogTypeProtection = ProtectionMode
				intFNum = 5
			Case logfileTypeEnum.logfileChempak
				If YearNumber > 0 And MonthNumber > 0 Then
					strLogName = "CP Usage " & ToSTR(YearNumber) & "-" & CStr(Format(MonthNumber, "0#")) & ".Log "
				Else
					strLogName = "CPUser.log"
				End If

				LogTypeProtection = ChempakProtectionMode
				intFNum = 6
			Case logfileTypeEnum.logfileGSC
				If YearNumber > 0 And MonthNumber > 0 Then
					strLogName = AppName & " GSC Usage " & ToSTR(YearNumber) & "-" & _
					 CStr(Format(MonthNumber, "0#")) & ".Log "
				Else
					strLogName = AppName & "GSCUser.log"
				End If
				LogTypeProtection = ProtectionModeGSC
				intFNum = 5
			Case logfileTypeEnum.logfileXTS
				If YearNumber > 0 And MonthNumber > 0 Then
					strLogName = AppName & " XTS Usage " & ToSTR(YearNumber) & "-" & _
					 CStr(Format(MonthNumber, "0#")) & ".Log "
				Else
					strLogName = AppName & "XTSUser.log"
				End If
				LogTypeProtection = ProtectionModeXTS
				intFNum = 5
			Case logfileTypeEnum.logfileAPS
				If YearNumber > 0 And MonthNumber > 0 Then
					strLogName = AppName & " APS Usage " & ToSTR(YearNumber) & "-" & _
					 CStr(Format(MonthNumber, "0#")) & ".Log "
				Else
					strLogName = AppName & "APSUser.log"
				End If
				LogTypeProtection = ProtectionModeAPS
				intFNum = 5
			Case logfileTypeEnum.logfileANS
				If YearNumber > 0 And MonthNumber > 0 Then
					strLogName = AppName & " ANS Usage " & ToSTR(YearNumber) & "-" & _
					 CStr(Format(MonthNumber, "0#")) & ".Log "
				Else
					strLogName = AppName & "ANSUser.log"
				End If
				LogTypeProtection = ProtectionModeANS
				intFNum = 5
			Case logfileTypeEnum.logfileSSL
				If YearNumber > 0 And MonthNumber > 0 Then
					strLogName = AppName & " SSL Usage " & ToSTR(YearNumber) & "-" & _
					 CStr(Format(MonthNumber, "0#")) & ".Log "
				Else
					strLogName = AppName & "SSLUser.log"
				End If
				LogTypeProtection = ProtectionModeSSL
				intFNum = 5
        End Select

        LogFilePath = BuildFilePath(strLogName, intFNum, LogTypeProtection)

        'only create the file is requested
		If CreateFileIfNotFound Then
			'if the file does not exist - (re)create it
			If FileExists(LogFilePath) = False Then
                ' Both create functions return 0 or -1. Not -1 is 0, so success keeps the path.
                ' Not 0 is -1, which turns the path into "***error***", and every caller checks
                ' for that before use.
                Dim intError As Integer
                ' A positive year and month mean a monthly usage log seeded from earlier months.
                ' Otherwise the file is a current-user log.
                If YearNumber > 0 And MonthNumber > 0 Then
                    intError = CreateUserUsageFile(LogFileType, LogFilePath, strLogName, LogTypeProtection, _
                     YearNumber, MonthNumber)
                Else
					'create the file
					'this creates the INI data in the file
					intError = CreateLogFile(LogFileType, LogFilePath, strLogName, LogTypeProtection)
				End If
				'if error writing initial data to the log file
				'log a return of 0 (error creating the file)
				If CBool(Not intError) Then LogFilePath = "***error***"
			End If
		End If

	End Sub

	'records the log-off date and time of the current user in the
	'"USAGE LOG" section of the usage log file. The entry is found by the
	'key "user****" (**** is the user INI "key" number) and holds:
	'  user name, computer name, log-on date, log-on time, contact info,
	'  number of users, log-off date, log-off time
	Private Sub LogOffUser(ByRef LogFileType As logfileTypeEnum)

        Dim objString As New Text.StringBuilder(128)
        Const strSep As String = ", "

        Dim LogFilePath As String
        Dim LogTypeProtection As protectmodeEnum

        ' The path uses the current month, so a log-off in a later month than the log-on reads
        ' that month's file. Its keys start at the earlier month's next number, which is above
        ' this session's number, so the key is absent and the log-off is counted as a log error.
        Dim intYear As Integer = Year(Now())
        Dim intMonth As Integer = Month(Now())

        'get the path of the existing file and use the system of dates - we want
        'to make sure that we update the existing information - the user could
        'turn on/off logging and the dates might change and therefore create
        'a new file. but make sure to find and update the last file even if
        'the dates changed
        GetLogFilePathName(LogFileType, LogFilePath, LogTypeProtection, intYear, intMonth, False)

        'make sure that we have a good log file path (happens if the usage log file
        'path was reset to null
        If LogFilePath = "***error***" Then Exit Sub

        'get the user specific information used in the log file to find and
        'update the log
        Dim strSearchKey As String
        Dim strNewEntry As String
        ' The search text stops at the contact location. The stored entry also ends with the user
        ' count from log-on, so the check below compares only the start of the entry.
        Select Case LogFileType
            Case logfileTypeEnum.logfileApp
                strSearchKey = "User" & ToSTR(AppUsageLogNumber)
                strNewEntry = UserName & strSep & UserComputer & strSep & LogOnDate _
                 & strSep & LogOnTime & strSep & ContactName & strSep & ContactPhone _
                 & strSep & ContactLoc
            Case logfileTypeEnum.logfileChempak
                strSearchKey = "User" & ToSTR(CPUsageLogNumber)
                strNewEntry = UserName & strSep & UserComputer & strSep & CPLogOnDate _
                 & strSep & CPLogOnTime & strSep & ContactName & strSep & ContactPhone _
                 & strSep & ContactLoc
            Case logfileTypeEnum.logfileGSC
                strSearchKey = "User" & ToSTR(GSCUsageLogNumber)
                strNewEntry = UserName & strSep & UserComputer & strSep & GSCLogOnDate _
                 & strSep & GSCLogOnTime & strSep & ContactName & strSep & ContactPhone _
                 & strSep & ContactLoc
            Case logfileTypeEnum.logfileXTS
                strSearchKey = "User" & ToSTR(XTSUsageLogNumber)
                strNewEntry = UserName & strSep & UserComputer & strSep & XTSLogOnDate _
                 & strSep & XTSLogOnTime & strSep & ContactName & strSep & ContactPhone _
                 & strSep & ContactLoc
            Case logfileTypeEnum.logfileAPS
                strSearchKey = "User" & ToSTR(APSUsageLogNumber)
                strNewEntry = UserName & strSep & UserComputer & strSep & APSLogOnDate _
                 & strSep & APSLogOnTime & strSep & ContactName & strSep & ContactPhone _
                 & strSep & ContactLoc
            Case logfileTypeEnum.logfileANS
                strSearchKey = "User" & ToSTR(ANSUsageLogNumber)
                strNewEntry = UserName & strSep & UserComputer & strSep & ANSLogOnDate _
                 & strSep & ANSLogOnTime & strSep & ContactName & strSep & ContactPhone _
                 & strSep & ContactLoc
            Case logfileTypeEnum.logfileSSL
                strSearchKey = "User" & ToSTR(SSLUsageLogNumber)
                strNewEntry = UserName & strSep & UserComputer & strSep & SSLLogOnDate _
                 & strSep & SSLLogOnTime & strSep & ContactName & strSep & ContactPhone _
                 & strSep & ContactLoc
            Case logfileTypeEnum.logfilePFA
                strSearchKey = "User" & ToSTR(PFAUsageLogNumber)
                strNewEntry = UserName & strSep & UserComputer & strSep & PFALogOnDate _
                 & strSep & PFALogOnTime & strSep & ContactName & strSep & ContactPhone _
                 & strSep & ContactLoc
        End Select

        'get the log entry
        Dim lngReturn As Integer = ReadWholeLogValue("USAGE LOG", strSearchKey, objString, LogFilePath)
        Dim strEntry As String = TrimNulls(objString.ToString)

        Dim bolErrorInLog As Boolean = False
        'now compare the user name and computer name
        If strEntry = "*Error*" Then
            bolErrorInLog = True
        ElseIf Not strEntry.StartsWith(strNewEntry, StringComparison.Ordinal) Then
            bolErrorInLog = True
        End If

        ' On a mismatch the entry is left unchanged, and both this month's and the carried-over
        ' error counts go up by one.
        If bolErrorInLog Then
            'error finding current user in log file
            Dim intLogErrors As Integer = 0
            lngReturn = GetPrivateProfileString("GENERAL", "Number of Log Errors", _
             ToSTR(intLogErrors), objString, objString.Capacity, LogFilePath)
            strEntry = objString.ToString
            intLogErrors = CInt(TrimNulls(strEntry))

            'increment the number and re-record
            intLogErrors += 1
            lngReturn = WritePrivateProfileString("GENERAL", "Number of Log Errors", ToSTR(intLogErrors), LogFilePath)

            'increment overall log errors
            Dim intTotErrors As Integer = 0
            lngReturn = GetPrivateProfileString("GENERAL", "Overall Log Errors", _
             ToSTR(intTotErrors), objString, objString.Capacity, LogFilePath)
            strEntry = objString.ToString
            intTotErrors = CInt(TrimNulls(strEntry))

            'increment the number and re-record
            intTotErrors += 1
            lngReturn = WritePrivateProfileString("GENERAL", "Overall Log Errors", ToSTR(intTotErrors), LogFilePath)

        Else
            'parse the line for the logon date / time and write the ending log off
            'date and time
            Dim strDateWritten As String = Format(Now(), "MM-dd-yyyy")
            Dim strTimeWritten As String = Format(Now(), "HH:mm:ss")

            'record the log off date/time
            strEntry = strEntry & strSep & strDateWritten & strSep & strTimeWritten
            ' Appending the log-off date and time makes them the ninth and tenth fields. An entry
            ' with no ninth field is what LogUserUsage treats as a session that never logged off.
            lngReturn = WritePrivateProfileString("USAGE LOG", strSearchKey, strEntry, LogFilePath)

            'decrement the number of current users (lresult)
            Dim lresult As Integer = 0
            lngReturn = GetPrivateProfileString("CURRENT USER INFO", "Number of Current Users", _
             ToSTR(0), objString, objString.Capacity, LogFilePath)
            strEntry = objString.ToString

            lresult = CInt(TrimNulls(strEntry))
            'decrement - by one
            lresult -= 1
            'jic
            If lresult < 0 Then lresult = 0

            'record the decrementing number
            lngReturn = WritePrivateProfileString("CURRENT USER INFO", "Number of Current Users", ToSTR(lresult), LogFilePath)

        End If
        ' "Updated On" is written on both branches, so it records the last log-off attempt, not
        ' the last successful one.
        lngReturn = WritePrivateProfileString("GENERAL", "Updated On", _
         Format(Now(), "MM-dd-yyyy HH:mm:ss"), LogFilePath)

    End Sub

    ''' <summary>
    ''' Write a user record for a specifc month and year
    ''' </summary>
    ''' <param name="LogFileType">Log file enumeration for file to log to</param>
    ''' <param name="NumNetUsers">Number of concurrent users allowed (0 for stand-alone)</param>
    ''' <param name="ProdSerialNum">Serial number of Key/Token/etc.</param>
    ''' <param name="ErrorInCurrentUserLog">
    ''' Flag to indicate if there is an error in the current user log
    ''' </param>
    ''' <remarks>
    ''' This is called by AddCurrentUser to log a user.
    ''' </remarks>
    Private Sub LogUserUsage(ByRef LogFileType As logfileTypeEnum, _
     ByRef NumNetUsers As Integer, _
     ByRef ProdSerialNum As Integer, _
     ByRef ErrorInCurrentUserLog As Boolean)

        Dim objString As New Text.StringBuilder(128)


        Const strSep As String = ", "


        '    'get the log file path 
        '    'use current month and year in case it has not yet
        '    'been set (would be current month and year anyway)
        Dim LogFilePath As String
        Dim LogTypeProtection As protectmodeEnum
        Dim intYear As Integer = Year(Now())
        Dim intMonth As Integer = Month(Now)

        ' Creation is on and the month is the current one, so the first log-on of a month creates
        ' that month's file and carries over totals from the last one found.
        GetLogFilePathName(LogFileType, LogFilePath, LogTypeProtection, intYear, intMonth)

        '    'make sure that we have a good log file path 
        '    'happens if the usage log file
        '    'path was reset to null
        If LogFilePath = "***error***" Then Exit Sub


        Dim intCurrCnt As Integer = 0

        'get the current current user number
        Dim lngReturn As Integer = GetPrivateProfileString("CURRENT USER INFO", "Number of Current Users", _
         ToSTR(0), objString, objString.Capacity, LogFilePath)
        Dim strEntry As String
        strEntry = objString.ToString

        ' This count goes up on each new log-on and down on each matched log-off. It includes
        ' sessions carried over from the earlier month.
        intCurrCnt = CInt(TrimNulls(strEntry))

        Dim intStartUserNum As Integer = 0
        lngReturn = GetPrivateProfileString("CURRENT USER INFO", "Starting User Number", _
         ToSTR(intStartUserNum), objString, objString.Capacity, LogFilePath)
        strEntry = objString.ToString
        intStartUserNum = CInt(TrimNulls(strEntry))

        Dim intNextUserNum As Integer = 0
        lngReturn = GetPrivateProfileString("CURRENT USER INFO", "Next User Number", _
         ToSTR(intNextUserNum), objString, objString.Capacity, LogFilePath)
        strEntry = objString.ToString
        intNextUserNum = CInt(TrimNulls(strEntry))

        ' A missing key reads as 0, and numbering starts at 1, so new entries never use User0.
        If intNextUserNum = 0 Then intNextUserNum = 1

        ' The license section is overwritten on every log-on, so it shows the last key or license
        ' used this month.
        Select Case LogTypeProtection
            Case protectmodeEnum.protectmodeToken
                lngReturn = WritePrivateProfileString("TOKEN INFO", "Token Serial Number", ToSTR(ProdSerialNum), LogFilePath)
                If NumNetUsers > 0 Then
                    lngReturn = WritePrivateProfileString("TOKEN INFO", "Max Num Users", ToSTR(NumNetUsers), LogFilePath)
                Else
                    lngReturn = WritePrivateProfileString("TOKEN INFO", "Max Num Users", "1 stand-alone", LogFilePath)
                End If
            Case protectmodeEnum.protectmodeHardwareKey
                'no data for this section
            Case protectmodeEnum.protectmodeNetworkKey
                lngReturn = WritePrivateProfileString("NETKEY INFO", "NetKey Serial Number", ToSTR(ProdSerialNum), LogFilePath)
                If NumNetUsers > 0 Then
                    lngReturn = WritePrivateProfileString("NETKEY INFO", "Max Num Users", ToSTR(NumNetUsers), LogFilePath)
                Else
                    lngReturn = WritePrivateProfileString("NETKEY INFO", "Max Num Users", "1 stand-alone", LogFilePath)
                End If
            Case protectmodeEnum.protectmodeUSBKey
                lngReturn = WritePrivateProfileString("USB KEY INFO", "Key Serial Number", ToSTR(ProdSerialNum), LogFilePath)
                If NumNetUsers > 0 Then
                    lngReturn = WritePrivateProfileString("USB KEY INFO", "Max Num Users", ToSTR(NumNetUsers), LogFilePath)
                Else
                    lngReturn = WritePrivateProfileString("USB KEY INFO", "Max Num Users", "1 stand-alone", LogFilePath)
                End If
            Case protectmodeEnum.protectmodeELicense
                lngReturn = WritePrivateProfileString("ELICENSE INFO", "License Code", _
                 elLicenseCode, LogFilePath)
                ' Here only -1 means standalone. Any other value, including 0, is recorded as
                ' Network.
                If NumNetUsers = -1 Then
                    lngReturn = WritePrivateProfileString("ELICENSE INFO", "License Type", "Standalone", LogFilePath)
                Else
                    lngReturn = WritePrivateProfileString("ELICENSE INFO", "License Type", "Network", LogFilePath)
                End If
        End Select

        '    'look at the previous log entries to see if this user logged on and did not logoff
        '    'if so, mark the entry with a log off error
        Dim intLin As Integer = 0
        Dim strTemp As String
        Dim strEntrystring As String
        ' ErrorInCurrentUserLog is True when AddCurrentUser found this user and computer still
        ' listed as current, whatever answer was given to its prompt.
        If ErrorInCurrentUserLog Then
            Dim liCount1 As Integer
            ' This walks this month's keys newest first, from the last used number down to
            ' Starting User Number. Keys from earlier months are not checked. After the loop
            ' intLin holds the oldest unclosed entry found, or stays 0 if none was found.
            For liCount1 = (intNextUserNum - 1) To intStartUserNum Step -1

                strTemp = "User" & ToSTR(liCount1)

                'get the log entry
                lngReturn = ReadWholeLogValue("USAGE LOG", strTemp, objString, LogFilePath)
                strEntry = objString.ToString
                strEntrystring = TrimNulls(strEntry)

                'now compare the user name and computer name

                Dim strNewfound As String = ParseUserName(strEntrystring)
                If strNewfound = UserName Then
                    'make sure that the user name and computer name are the same as the current user
                    'the log off may not have been successful and we just updated the current users
                    'file to let this new user on
                    strNewfound = ParseUserComputer(strEntrystring)
                    If strNewfound = UserComputer Then
                        Dim strDateChk As String
                        strDateChk = ParseLogOffDate(strEntrystring)
                        ' An entry without a log-off date yields a value that is not a date, so it
                        ' is taken as a session that never logged off and is marked once.
                        If Not IsDate(strDateChk) AndAlso _
                         Not strEntrystring.EndsWith(", *** Log off error ***", StringComparison.Ordinal) Then
                            intLin = liCount1

                            'log the error date
                            strEntrystring &= ", *** Log off error ***"
                            lngReturn = WritePrivateProfileString("USAGE LOG", strTemp, strEntrystring, LogFilePath)
                        End If
                    End If
                End If
            Next liCount1
        End If


        ' The error counts go up once per log-on, however many stale entries were marked.
        If ErrorInCurrentUserLog Then
            'record the error count
            Dim linLogErrors As Integer = 0
            lngReturn = GetPrivateProfileString("GENERAL", "Number of Log Errors", _
             ToSTR(linLogErrors), objString, objString.Capacity, LogFilePath)
            strEntry = objString.ToString
            linLogErrors = CInt(TrimNulls(strEntry))

            'increment the number and re-record
            linLogErrors += 1
            lngReturn = WritePrivateProfileString("GENERAL", "Number of Log Errors", ToSTR(linLogErrors), LogFilePath)

            'increment overall log errors
            Dim linTotErrors As Integer = 0
            lngReturn = GetPrivateProfileString("GENERAL", "Overall Log Errors", ToSTR(linTotErrors), _
             objString, objString.Capacity, LogFilePath)
            strEntry = objString.ToString
            linTotErrors = CInt(TrimNulls(strEntry))

            'increment the number and re-record
            linTotErrors += 1
            lngReturn = WritePrivateProfileString("GENERAL", "Overall Log Errors", ToSTR(linTotErrors), LogFilePath)

        End If


        '    'write the users' info in the user log file
        'if no previous entry of this user was found, increment the number of current users
        If intLin = 0 Then
            ' A stale entry already counted this person, so the count goes up only when none was
            ' found. The new entry then records the count that includes this session.
            intCurrCnt += 1
            lngReturn = WritePrivateProfileString("CURRENT USER INFO", "Number of Current Users", ToSTR(intCurrCnt), LogFilePath)
        End If

        ' The new entry always takes the next number, even when a stale entry was marked.
        strTemp = "User" & ToSTR(intNextUserNum)

        ' Entry fields are user, computer, log-on date, log-on time, contact name, phone, location
        ' and current users. The Parse functions rely on this order. The key number is kept in the
        ' module field so LogOffUser can find this entry again.
        Select Case LogFileType
            Case logfileTypeEnum.logfileApp
                AppUsageLogNumber = intNextUserNum
                strEntrystring = UserName & strSep & UserComputer & strSep & _
                 LogOnDate & strSep & LogOnTime & strSep & ContactName & _
                 strSep & ContactPhone & strSep & ContactLoc & strSep & _
                   ToSTR(intCurrCnt)
            Case logfileTypeEnum.logfileChempak
                CPUsageLogNumber = intNextUserNum
                strEntrystring = UserName & strSep & UserComputer & strSep & _
                 CPLogOnDate & strSep & CPLogOnTime & strSep & ContactName & _
                 strSep & ContactPhone & strSep & ContactLoc & strSep & _
                   ToSTR(intCurrCnt)
            Case logfileTypeEnum.logfileGSC
                GSCUsageLogNumber = intNextUserNum
                strEntrystring = UserName & strSep & UserComputer & strSep & _
                 GSCLogOnDate & strSep & GSCLogOnTime & strSep & ContactName & _
                 strSep & ContactPhone & strSep & ContactLoc & strSep & _
                   ToSTR(intCurrCnt)
            Case logfileTypeEnum.logfileXTS
                XTSUsageLogNumber = intNextUserNum
                strEntrystring = UserName & strSep & UserComputer & strSep & _
                 XTSLogOnDate & strSep & XTSLogOnTime & strSep & ContactName & _
                 strSep & ContactPhone & strSep & ContactLoc & strSep & _
                   ToSTR(intCurrCnt)
            Case logfileTypeEnum.logfileAPS
                APSUsageLogNumber = intNextUserNum
                strEntrystring = UserName & strSep & UserComputer & strSep & _
                 APSLogOnDate & strSep & APSLogOnTime & strSep & ContactName & _
                 strSep & ContactPhone & strSep & ContactLoc & strSep & _
                   ToSTR(intCurrCnt)
            Case logfileTypeEnum.logfileANS
                ANSUsageLogNumber = intNextUserNum
                strEntrystring = UserName & strSep & UserComputer & strSep & _
                 ANSLogOnDate & strSep & ANSLogOnTime & strSep & ContactName & _
                 strSep & ContactPhone & strSep & ContactLoc & strSep & _
                   ToSTR(intCurrCnt)
            Case logfileTypeEnum.logfileSSL
                SSLUsageLogNumber = intNextUserNum
                strEntrystring = UserName & strSep & UserComputer & strSep & _
                 SSLLogOnDate & strSep & SSLLogOnTime & strSep & ContactName & _
                 strSep & ContactPhone & strSep & ContactLoc & strSep & _
                   ToSTR(intCurrCnt)
            Case logfileTypeEnum.logfilePFA
                PFAUsageLogNumber = intNextUserNum
                strEntrystring = UserName & strSep & UserComputer & strSep & _
                 PFALogOnDate & strSep & PFALogOnTime & strSep & ContactName & _
                 strSep & ContactPhone & strSep & ContactLoc & strSep & _
                   ToSTR(intCurrCnt)
        End Select
        lngReturn = WritePrivateProfileString("USAGE LOG", strTemp, _
         strEntrystring, LogFilePath)


        '    'now increment the next user number after
        '    'entering the new data
        intNextUserNum += 1
        lngReturn = WritePrivateProfileString("CURRENT USER INFO", "Next User Number", ToSTR(intNextUserNum), LogFilePath)


        '    'update the usage highs if the user was not already in the log
        Dim linHiCurr As Integer
        ' Highs are updated only for a new concurrent session, not for a log-on that followed a
        ' stale entry.
        If intLin = 0 Then

            '        'get the current high if any
            linHiCurr = 0
            lngReturn = GetPrivateProfileString("GENERAL", "High Usage", _
             ToSTR(linHiCurr), objString, objString.Capacity, LogFilePath)
            strEntry = objString.ToString
            linHiCurr = CInt(TrimNulls(strEntry))

            '        'date and time of this log on
            Dim strHiDateTime As String
            Select Case LogFileType
                Case logfileTypeEnum.logfileApp
                    strHiDateTime = LogOnDate & strSep & LogOnTime
                Case logfileTypeEnum.logfileChempak
                    strHiDateTime = CPLogOnDate & strSep & CPLogOnTime
                Case logfileTypeEnum.logfileGSC
                    strHiDateTime = GSCLogOnDate & strSep & GSCLogOnTime
                Case logfileTypeEnum.logfileXTS
                    strHiDateTime = XTSLogOnDate & strSep & XTSLogOnTime
                Case logfileTypeEnum.logfileAPS
                    strHiDateTime = APSLogOnDate & strSep & APSLogOnTime
                Case logfileTypeEnum.logfileANS
                    strHiDateTime = ANSLogOnDate & strSep & ANSLogOnTime
                Case logfileTypeEnum.logfileSSL
                    strHiDateTime = SSLLogOnDate & strSep & SSLLogOnTime
                Case logfileTypeEnum.logfilePFA
                    strHiDateTime = PFALogOnDate & strSep & PFALogOnTime
            End Select


            '        'check to see if this user is a new high and if so record the date and time
            If linHiCurr < intCurrCnt Then
                linHiCurr = intCurrCnt


                '            'record the new high
                lngReturn = WritePrivateProfileString("GENERAL", "High Usage", ToSTR(linHiCurr), LogFilePath)
                lngReturn = WritePrivateProfileString("GENERAL", "High Usage Occurrence", ToSTR(1), LogFilePath)
                lngReturn = WritePrivateProfileString("GENERAL", "Last High Usage Date/Time", _
                 strHiDateTime, LogFilePath)

                '            'now check the overall high and repeat the process
                Dim lintHiOverall As Integer = 0
                lngReturn = GetPrivateProfileString("GENERAL", "Overall High Usage", _
                 ToSTR(lintHiOverall), objString, objString.Capacity, LogFilePath)
                strEntry = objString.ToString
                lintHiOverall = CInt(TrimNulls(strEntry))
                ' Overall values carry over from earlier months through CreateUserUsageFile, so a
                ' new monthly high may match them, exceed them or stay below them.
                If lintHiOverall < intCurrCnt Then
                    lintHiOverall = intCurrCnt

                    '                'record the new overall high
                    lngReturn = WritePrivateProfileString("GENERAL", "Overall High Usage", ToSTR(lintHiOverall), LogFilePath)
                    lngReturn = WritePrivateProfileString("GENERAL", "Overall High Usage Occurrence", ToSTR(1), LogFilePath)
                    lngReturn = WritePrivateProfileString("GENERAL", "Last Overall High Usage Date/Time", _
                     strHiDateTime, LogFilePath)

                ElseIf lintHiOverall = intCurrCnt Then

                    '                'record the new overall high occurrence if equals high
                    Dim siHiOverallOcc As Integer = 0
                    lngReturn = GetPrivateProfileString("GENERAL", "Overall High Usage Occurrence", _
                     ToSTR(siHiOverallOcc), objString, objString.Capacity, LogFilePath)
                    strEntry = objString.ToString
                    siHiOverallOcc = CShort(TrimNulls(strEntry))
                    siHiOverallOcc += 1
                    lngReturn = WritePrivateProfileString("GENERAL", "Overall High Usage Occurrence", _
                     ToSTR(siHiOverallOcc), LogFilePath)
                    lngReturn = WritePrivateProfileString("GENERAL", "Last Overall High Usage Date/Time", _
                     strHiDateTime, LogFilePath)

                End If

                'check the high usage value
            ElseIf linHiCurr = intCurrCnt Then

                '            'if the current usage = the hi usage
                '            'increment the number of occurrences 
                Dim linHiCurrOcc As Integer = 0
                lngReturn = GetPrivateProfileString("GENERAL", "High Usage Occurrence", _
                 ToSTR(linHiCurrOcc), objString, objString.Capacity, LogFilePath)
                strEntry = objString.ToString
                linHiCurrOcc = CInt(TrimNulls(strEntry))
                linHiCurrOcc += 1
                lngReturn = WritePrivateProfileString("GENERAL", "High Usage Occurrence", ToSTR(linHiCurrOcc), LogFilePath)

                '            'record the date and time of the latest occurrence
                lngReturn = WritePrivateProfileString("GENERAL", "Last High Usage Date/Time", strHiDateTime, LogFilePath)

                '            'now check the overall high and repeat the process
                Dim intHiOverall As Integer = 0
                lngReturn = GetPrivateProfileString("GENERAL", "Overall High Usage", ToSTR(intHiOverall), _
                 objString, objString.Capacity, LogFilePath)
                strEntry = objString.ToString
                intHiOverall = CInt(TrimNulls(strEntry))
                ' If the overall high is larger, reaching the monthly high again does not add to
                ' the overall occurrence.
                If intHiOverall = intCurrCnt Then

                    '                'increment the number of occurrences 
                    Dim intHiOverallOcc As Integer = 0
                    lngReturn = GetPrivateProfileString("GENERAL", "Overall High Usage Occurrence", _
                       ToSTR(intHiOverallOcc), objString, objString.Capacity, LogFilePath)
                    strEntry = objString.ToString
                    intHiOverallOcc = CInt(TrimNulls(strEntry))
                    intHiOverallOcc += 1
                    lngReturn = WritePrivateProfileString("GENERAL", "Overall High Usage Occurrence", _
                     ToSTR(intHiOverallOcc), LogFilePath)

                    '                'record the date and time of the latest occurrence
                    lngReturn = WritePrivateProfileString("GENERAL", "Last Overall High Usage Date/Time", _
                     strHiDateTime, LogFilePath)
                End If

            End If
        End If


        '    'update the general "last accessed" area of the file
        lngReturn = WritePrivateProfileString("GENERAL", "Updated On", Format(Now(), "MM-dd-yyyy HH:mm:ss"), LogFilePath)


    End Sub

    ''' <summary>
    ''' Create the user usage file
    ''' </summary>
    ''' <param name="LogFileType">Enumerated log file type</param>
    ''' <param name="LogFilePath">Path of the usage log file</param>
    ''' <param name="LogFileName">Name of the usage log file (used to find its folder)</param>
    ''' <param name="LogTypeProtection">Log type protection mode (Key, Token, Lic)</param>
    ''' <param name="LogYearNumber">Year for log</param>
    ''' <param name="LogMonthNumber">Month for log</param>
    ''' <returns>0-error, -1-ok</returns>
    ''' <remarks></remarks>
    Private Function CreateUserUsageFile(ByRef LogFileType As logfileTypeEnum, _
     ByRef LogFilePath As String, _
     ByRef LogFileName As String, _
     ByRef LogTypeProtection As protectmodeEnum, _
     ByVal LogYearNumber As Integer, _
     ByVal LogMonthNumber As Integer) As Integer

        '    'create the log file if it does not exist
        '    'and write the initial user log header informtion
        Dim strPrevLogFileName As String
        Dim PrevLogTypeProtection As protectmodeEnum
        Dim objString As New Text.StringBuilder(128)
        ' Error handling follows CreateLogFile: error 76 means the folder is missing, so it is
        ' created and the open is tried once more.
        On Error Resume Next
        Err.Clear()

        '    'determine if the file exists - if not create it
        Dim intFNum As Integer = FreeFile()
        FileOpen(intFNum, LogFilePath, OpenMode.Output)
        If Err.Number = 76 Then 'path not found -- try to create it
            Err.Clear()
            Dim intStrLength As Integer = LogFilePath.Length - LogFileName.Length - 1
            Dim strNewPath As String = LogFilePath.Substring(0, intStrLength)
            'create the directory (if it exists, returns without error)
            MkDir(strNewPath)
            If Err.Number Then
                CreateUserUsageFile = 0
                Exit Function
            End If

            FileOpen(intFNum, LogFilePath, OpenMode.Output)
            If Err.Number Then
                CreateUserUsageFile = 0
                Exit Function
            End If
        ElseIf Err.Number Then 'error creating the file so return an error
            CreateUserUsageFile = 0
            Exit Function
        End If


        '    'print the header information
        Select Case LogFileType
            ' The title uses the current date, not LogYearNumber or LogMonthNumber. They agree
            ' because LogUserUsage, the only caller that creates usage files, passes the current
            ' month.
            Case logfileTypeEnum.logfileApp
                PrintLine(intFNum, AFTAppName & " Usage Log for " & Format(Now(), "MMMM yyyy"))
            Case logfileTypeEnum.logfileChempak
                PrintLine(intFNum, "Chempak Data Usage Log for " & Format(Now(), "MMMM yyyy"))
            Case logfileTypeEnum.logfileGSC
                PrintLine(intFNum, AFTAppName & " GSC Module Usage Log for " & Format(Now(), "MMMM yyyy"))
            Case logfileTypeEnum.logfileXTS
                PrintLine(intFNum, AFTAppName & " XTS Module Usage Log for " & Format(Now(), "MMMM yyyy"))
            Case logfileTypeEnum.logfileAPS
                PrintLine(intFNum, AFTAppName & " APS Module Usage Log for " & Format(Now(), "MMMM yyyy"))
            Case logfileTypeEnum.logfileANS
                PrintLine(intFNum, AFTAppName & " ANS Module Usage Log for " & Format(Now(), "MMMM yyyy"))
            Case logfileTypeEnum.logfileSSL
                PrintLine(intFNum, AFTAppName & " SSL Module Usage Log for " & Format(Now(), "MMMM yyyy"))
            Case logfileTypeEnum.logfilePFA
                PrintLine(intFNum, AFTAppName & " PFA Module Usage Log for " & Format(Now(), "MMMM yyyy"))
        End Select

        PrintLine(intFNum, "")
        FileClose(intFNum)

        '    'read the previous 3 months log files to get
        '    'starting number and all time highs
        Dim bolFoundFile As Boolean = False

        ' This looks back at most three months for a file to carry totals from. For month 2 it
        ' tries month 1, then months 12 and 11 of the year before. LogYearNumber and
        ' LogMonthNumber are ByVal, so stepping them back leaves the caller's values alone.
        Const LogCnt As Integer = 3
        For ndx As Integer = 1 To LogCnt

            LogMonthNumber -= 1
            If LogMonthNumber = 0 Then
                LogMonthNumber = 12
                LogYearNumber -= 1
            End If
            ' Creation is off here, so probing for an earlier month never creates that month's
            ' file.
            GetLogFilePathName(LogFileType, strPrevLogFileName, PrevLogTypeProtection, LogYearNumber, LogMonthNumber, False)
            If FileExists(strPrevLogFileName) Then
                bolFoundFile = True
                Exit For
            End If
        Next ndx

        Dim intHighest As Integer
        Dim intHighestOcc As Integer
        Dim strDate As String
        Dim intErrorLog As Integer
        Dim intLastUser As Integer
        Dim intNextUser As Integer

        If bolFoundFile Then


            '        'get the current high if any
            intHighest = 0
            Dim lngRet As Integer = GetPrivateProfileString("GENERAL", "Overall High Usage", _
             ToSTR(intHighest), objString, objString.Capacity, strPrevLogFileName)
            Dim strEntry As String
            strEntry = objString.ToString
            intHighest = CInt(TrimNulls(strEntry))


            '        'get the current occurrence if any
            intHighestOcc = 0
            lngRet = GetPrivateProfileString("GENERAL", "Overall High Usage Occurrence", _
             ToSTR(intHighestOcc), objString, objString.Capacity, strPrevLogFileName)
            strEntry = objString.ToString
            intHighestOcc = CInt(TrimNulls(strEntry))


            '        'get the date last hight 
            strDate = " "
            lngRet = GetPrivateProfileString("GENERAL", "Last Overall High Usage Date/Time", _
             strDate, objString, objString.Capacity, strPrevLogFileName)
            strEntry = objString.ToString
            strDate = TrimNulls(strEntry)

            '        'get the current log errors if any
            intErrorLog = 0
            lngRet = GetPrivateProfileString("GENERAL", "Overall Log Errors", _
             ToSTR(intErrorLog), objString, objString.Capacity, strPrevLogFileName)
            strEntry = objString.ToString
            intErrorLog = CInt(TrimNulls(strEntry))

            '        'get the last user number
            intLastUser = 0
            ' Sessions still open in the earlier file are carried over as current users.
            lngRet = GetPrivateProfileString("CURRENT USER INFO", "Number of Current Users", _
             ToSTR(0), objString, objString.Capacity, strPrevLogFileName)
            strEntry = objString.ToString
            intLastUser = CInt(TrimNulls(strEntry))


            '        'get next user ID
            intNextUser = 0
            lngRet = GetPrivateProfileString("CURRENT USER INFO", _
             "Next User Number", ToSTR(intNextUser), objString, objString.Capacity, strPrevLogFileName)
            strEntry = objString.ToString
            intNextUser = CInt(TrimNulls(strEntry))
            ' A missing key reads as 0, and numbering starts at 1.
            If intNextUser = 0 Then intNextUser = 1
        Else
            '        'set some defaults
            intHighest = 0
            intHighestOcc = 0
            intErrorLog = 0
            strDate = " "
            intLastUser = 0
            intNextUser = 1
            ' With no earlier file within three months, totals restart at zero and numbering
            ' starts at 1.
            strPrevLogFileName = "None"
        End If

        Dim intRet As Integer

        '    'write the header information
        intRet = WritePrivateProfileString("GENERAL", "Created On", Format(Now(), "MM-dd-yyyy HH:mm:ss"), LogFilePath)

        ' Only this first write is checked, as in CreateLogFile.
        If intRet = 0 Then
            Dim strMessg As String = "Creating user log file failed - this is typically caused by a write protected file."
            ShowMessage(strMessg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If
        intRet = WritePrivateProfileString("GENERAL", "Updated On", Format(Now(), "MM-dd-yyyy HH:mm:ss"), LogFilePath)

        ' Monthly highs and this month's error count start at 0. The overall values continue from
        ' the earlier file.
        intRet = WritePrivateProfileString("GENERAL", "High Usage", ToSTR(0), LogFilePath)
        intRet = WritePrivateProfileString("GENERAL", "High Usage Occurrence", ToSTR(0), LogFilePath)
        intRet = WritePrivateProfileString("GENERAL", "Last High Usage Date/Time", " ", LogFilePath)

        intRet = WritePrivateProfileString("GENERAL", "Overall High Usage", ToSTR(intHighest), LogFilePath)
        intRet = WritePrivateProfileString("GENERAL", "Overall High Usage Occurrence", ToSTR(intHighestOcc), LogFilePath)
        intRet = WritePrivateProfileString("GENERAL", "Last Overall High Usage Date/Time", strDate, LogFilePath)


        intRet = WritePrivateProfileString("GENERAL", "Number of Log Errors", ToSTR(0), LogFilePath)
        intRet = WritePrivateProfileString("GENERAL", "Overall Log Errors", ToSTR(intErrorLog), LogFilePath)
        intRet = WritePrivateProfileString("GENERAL", "Previous Log File Name", strPrevLogFileName, LogFilePath)

        'write the token info -- this is for the currently selected log type
        Select Case LogTypeProtection
            Case protectmodeEnum.protectmodeToken
                intRet = WritePrivateProfileString("TOKEN INFO", "Token Serial Number", ToSTR(0), LogFilePath)
                intRet = WritePrivateProfileString("TOKEN INFO", "Max Num Users", ToSTR(0), LogFilePath)
            Case protectmodeEnum.protectmodeHardwareKey
                'no data for this section
            Case protectmodeEnum.protectmodeNetworkKey
                intRet = WritePrivateProfileString("NETKEY INFO", "NetKey Serial Number", ToSTR(0), LogFilePath)
                intRet = WritePrivateProfileString("NETKEY INFO", "Max Num Users", ToSTR(0), LogFilePath)
            Case protectmodeEnum.protectmodeUSBKey
                intRet = WritePrivateProfileString("USB KEY INFO", "Key Serial Number", ToSTR(0), LogFilePath)
                intRet = WritePrivateProfileString("USB KEY INFO", "Max Num Users", ToSTR(0), LogFilePath)
            Case protectmodeEnum.protectmodeELicense
                intRet = WritePrivateProfileString("ELICENSE INFO", "License Code", ToSTR(0), LogFilePath)
                intRet = WritePrivateProfileString("ELICENSE INFO", "License Type", ToSTR(0), LogFilePath)
        End Select

        intRet = WritePrivateProfileString("CURRENT USER INFO", "Number of Current Users", ToSTR(intLastUser), LogFilePath)
        ' Starting User Number marks the first key of this month, and LogUserUsage scans for stale
        ' entries only from here up. Numbering continues from the earlier month's next number, so
        ' a key number is not reused in the next file.
        intRet = WritePrivateProfileString("CURRENT USER INFO", "Starting User Number", ToSTR(intNextUser), LogFilePath)
        intRet = WritePrivateProfileString("CURRENT USER INFO", "Next User Number", ToSTR(intNextUser), LogFilePath)

        Return -1

    End Function

    'simple method to parse the user information from the current
    'user information stored in the users .user file. Returns the
    'users name.
    Private Function ParseUserName(ByRef UserInfo As String) As String

        If EXE_Mode Then On Error Resume Next

        Dim strParse As String
        Dim intPos As Integer = 1
        Dim intErrorCode As Integer
        'user name
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        Return strParse

    End Function


    'simple method to parse the user information from the current
    'user information stored in the users .user file. Returns the
    'users computer name.
    Private Function ParseUserComputer(ByRef UserInfo As String) As String

        If EXE_Mode Then On Error Resume Next

        Dim strParse As String
        ' Each later field is reached by reading every earlier one with the same intPos, in the
        ' order LogUserUsage writes them.
        Dim intPos As Integer = 1
        Dim intErrorCode As Integer
        'user name
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'computer name 
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        Return strParse

    End Function

    'simple method to parse the user information from the current
    'user information stored in the users .user file. Returns the
    'users log date.
    Private Function ParseLogOnDate(ByRef UserInfo As String) As String

        If EXE_Mode Then On Error Resume Next

        Dim strParse As String
        Dim intPos As Integer = 1
        Dim intErrorCode As Integer
        'user name
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'computer name 
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'date
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        Return strParse

    End Function

    'simple method to parse the user information from the current
    'user information stored in the users .user file. Returns the
    'users log time.
    Private Function ParseLogOnTime(ByRef UserInfo As String) As String

        If EXE_Mode Then On Error Resume Next

        Dim strParse As String
        Dim intPos As Integer = 1
        Dim intErrorCode As Integer
        'user name
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'computer name 
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'date
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'time
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        Return strParse

    End Function

    'simple method to parse the user information from the current
    'user information stored in the users .user file. Returns the
    'users log off time.
    Private Function ParseLogOffTime(ByRef UserInfo As String) As String

        If EXE_Mode Then On Error Resume Next

        Dim strParse As String
        Dim intPos As Integer = 1
        Dim intErrorCode As Integer
        'user name
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'computer name
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'logon date
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'logon time
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'contact name
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'contact phone
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'contact location
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'number of users
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'logoff date
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        ' strParse is cleared before the read so an entry without this field returns "" rather
        ' than the previous field.
        strParse = ""

        'logoff time
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)
        If intErrorCode Then
            strParse = ""
        End If

        Return strParse

    End Function

    'simple method to parse the user information from the current
    'user information stored in the users .user file. Returns the
    'users log off date.
    Private Function ParseLogOffDate(ByRef UserInfo As String) As String

        If EXE_Mode Then On Error Resume Next

        Dim strParse As String
        Dim intPos As Integer = 1
        Dim intErrorCode As Integer
        'user name
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'computer name
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'logon date
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'logon time
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'contact name
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'contact phone
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'contact location
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        'number of users
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)

        ' An entry written at log-on has eight fields, so this read fails and "" is returned.
        ' LogUserUsage takes that as no log-off.
        strParse = ""

        'logoff date
        GetStringData(UserInfo, intPos, sepTypeEnum.SepTypeComma, strParse, intErrorCode)
        If intErrorCode Then strParse = ""

        Return strParse

    End Function

	''' <summary>
	''' removes the user from the user file
	''' </summary>
	''' <param name="LogFileType">the enumerated log file type for this user information</param>
	''' <remarks></remarks>
	Friend Sub RemoveCurrentUser(ByRef LogFileType As logfileTypeEnum)

        Dim LogFilePath As String
        Dim LogTypeProtection As protectmodeEnum

        Dim objString As New Text.StringBuilder(128)
        Dim strEntry As String

        Dim intCurrCnt As Integer
        Dim strKeyword As String
        Dim lngRet As Integer
        Dim sep As String = ", "
        Dim sCurrentLog() As String

        ' The -1 year and month select the current-user log, which is created here if missing.
        GetLogFilePathName(LogFileType, LogFilePath, LogTypeProtection, -1, -1)
		'make sure that we have a good log file path (happens if the usage log file
		'path was reset to null
		If LogFilePath = "***error***" Then Exit Sub


		'check whether the log is enabled
		lngRet = GetPrivateProfileString("FILE CONTROL", "Enable Log", "True", _
          objString, objString.Capacity, LogFilePath)
		strEntry = objString.ToString
		strKeyword = TrimNulls(strEntry)
		If ToUpperAFT(strKeyword) <> "TRUE" Then Exit Sub


		'To remove the user, get the current users and read the entries,
		'delete the one and update the live file
		'get the current users
		intCurrCnt = 0
		lngRet = GetPrivateProfileString("CURRENT USER INFO", "Number of Current Users", _
		   ToSTR(0), objString, objString.Capacity, LogFilePath)
		strEntry = objString.ToString
		Dim strTemp As String = TrimNulls(strEntry)
		Dim bolOk As Boolean = False
		intCurrCnt = CInteger(strTemp, bolOk)

		'create an array to store the entries
		ReDim sCurrentLog(intCurrCnt)

		' Entries use indices 1 to the count, matching keys User1 and up. Index 0 stays unused.
		Dim ndx As Integer
		'read each value into the array
		For ndx = 1 To intCurrCnt
			strKeyword = "User" & ToSTR(ndx)
			lngRet = ReadWholeLogValue("CURRENT USER INFO", strKeyword, objString, LogFilePath)
			strEntry = objString.ToString
			sCurrentLog(ndx) = TrimNulls(strEntry)
		Next ndx

		' This text must equal, field for field, the entry AddCurrentUser wrote for this session.
		' Only an exact match is removed, so an entry that another run of the program replaced
		' with its own log-on time is left in place.
		Dim strPropName As String
		'return the property variable name in the select
		Select Case LogFileType
			Case logfileTypeEnum.logfileApp
				strPropName = UserName & sep & UserComputer & sep & LogOnDate & _
				 sep & LogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
			Case logfileTypeEnum.logfileChempak
				strPropName = UserName & sep & UserComputer & sep & CPLogOnDate & _
				  sep & CPLogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
			Case logfileTypeEnum.logfileGSC
				strPropName = UserName & sep & UserComputer & sep & GSCLogOnDate & _
				  sep & GSCLogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
			Case logfileTypeEnum.logfileXTS
				strPropName = UserName & sep & UserComputer & sep & XTSLogOnDate & _
				  sep & XTSLogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
			Case logfileTypeEnum.logfileAPS
				strPropName = UserName & sep & UserComputer & sep & APSLogOnDate & _
				  sep & APSLogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
			Case logfileTypeEnum.logfileANS
				strPropName = UserName & sep & UserComputer & sep & ANSLogOnDate & _
				  sep & ANSLogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
			Case logfileTypeEnum.logfileSSL
				strPropName = UserName & sep & UserComputer & sep & SSLLogOnDate & _
				  sep & SSLLogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
			Case logfileTypeEnum.logfilePFA
				strPropName = UserName & sep & UserComputer & sep & PFALogOnDate & _
				  sep & PFALogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
		End Select

		'now find and remove the current user from the user log
		Dim intCurrLogLoc As Integer = 0
		For ndx = 1 To intCurrCnt
			If sCurrentLog(ndx) = strPropName Then
				intCurrLogLoc = ndx
				Exit For
			End If
		Next ndx

		'only if the user exists in the current user file,
		'remove it from the log and rewrite the file
		If intCurrLogLoc > 0 Then
			' Entries after the removed one move down one place. With 4 entries and a match at 2,
			' entries 3 and 4 become 2 and 3, and the count becomes 3.
			For ndx = (intCurrLogLoc + 1) To intCurrCnt
				sCurrentLog(ndx - 1) = sCurrentLog(ndx)
			Next ndx
			intCurrCnt -= 1

			'update the file control date
			lngRet = WritePrivateProfileString("FILE CONTROL", "Updated On", ToSTR(Now()), LogFilePath)


			'record the number of current users
			lngRet = WritePrivateProfileString("CURRENT USER INFO", "Number of Current Users", ToSTR(intCurrCnt), LogFilePath)


			'record the entire file
			For ndx = 1 To intCurrCnt
				strKeyword = "User" & ToSTR(ndx)

				lngRet = WritePrivateProfileString("CURRENT USER INFO", strKeyword, sCurrentLog(ndx), LogFilePath)

			Next ndx

			' The last key from before the shift is written empty so it no longer holds a copy of
			' the old last entry. Readers rely on Number of Current Users, not on how many keys
			' exist.
			strKeyword = "User" & ToSTR(intCurrCnt + 1)

			lngRet = WritePrivateProfileString("CURRENT USER INFO", strKeyword, "", LogFilePath)
		End If


        'now check the "Log All Usage" flag to see if we log the user
        Dim bolLogAllUsage As Boolean = False
        ' Usage logging runs whether or not this session's entry was found in the current-user
        ' list.
        lngRet = GetPrivateProfileString("FILE CONTROL", "Log All Usage", "False", _
             objString, objString.Capacity, LogFilePath)
        strEntry = objString.ToString
        strKeyword = TrimNulls(strEntry)
        If ToUpperAFT(strKeyword) = "TRUE" Then bolLogAllUsage = True

        'if not usage logging
        If Not bolLogAllUsage Then Exit Sub


        '        'for any log level we log the user
        LogOffUser(LogFileType)

	End Sub

	''' <summary>
	''' returns the name of the computer
	''' </summary>
	''' <returns>the name of the computer</returns>
	''' <remarks></remarks>
	Private Function SYSGetComputerName() As String
		Dim sBuffer As String
		Dim lBufferLen As Integer
		Dim lngReturn As Integer

		'create the buffer to load up
		sBuffer = "".PadLeft(80)
		' The API writes the name and a terminating null into the 80-character buffer and gets the
		' buffer size through lBufferLen. Everything from the null on is padding.
		lBufferLen = sBuffer.Length
		lngReturn = GetComputerName(sBuffer, lBufferLen)

		' No null means the buffer was not filled, so "" is returned rather than 80 spaces.
		Dim intvalue As Integer = sBuffer.IndexOf(System.Convert.ToChar(0))
		If intvalue >= 0 Then
			sBuffer = sBuffer.Substring(0, intvalue)
		Else
			sBuffer = ""
		End If

		Return sBuffer

	End Function

	''' <summary>
	''' returns the user name
	''' </summary>
	''' <returns>user name</returns>
	''' <remarks></remarks>
	Private Function SYSGetUserName() As String
		Dim sBuffer As String
		Dim lBufferLen As Integer
		Dim lngReturn As Integer

		'create the buffer to load up
		sBuffer = "".PadLeft(80)
		lBufferLen = sBuffer.Length
		lngReturn = GetUserName(sBuffer, lBufferLen)

		Dim intvalue As Integer = sBuffer.IndexOf(System.Convert.ToChar(0))
		If intvalue >= 0 Then
			sBuffer = sBuffer.Substring(0, intvalue)
		Else
			sBuffer = ""
		End If

		Return sBuffer


	End Function

    ''' <summary>
    ''' This adds the session to the current-user log for LogFileType and, when "Log All Usage" is
    ''' True, to the monthly usage log. Demo and viewer runs are not recorded.
    ''' </summary>
    Friend Sub AddCurrentUser(ByRef LogFileType As logfileTypeEnum, _
     ByRef NumNetUsers As Integer, _
     ByRef ProdSerialNum As Integer)

        '    'add the user to the current user list
        '    'and check to see if they logged on and did not logoff
        '    'if they did, then remove the entry for now.

        Dim LogFilePath As String
        Dim LogTypeProtection As protectmodeEnum

        Dim intRetVal As Integer
        Dim objString As New Text.StringBuilder(128)

        Dim strEntry As String

        '    'validate the settings

        If DemoType > 0 Or ViewerVersion Then Exit Sub

        Dim strNewFound As String
        Dim lngRet As Integer
        Dim bolRemoveUser As Boolean = False
        Dim strTemp As String
        Dim sep As String = ", "
        Dim sCurrentLog() As String

        GetLogFilePathName(LogFileType, LogFilePath, LogTypeProtection, -1, -1)
		'make sure that we have a good log file path (happens if the usage log file
		'path was reset to null
		If LogFilePath = "***error***" Then Exit Sub


		'get the user name from the machine
		UserName = SYSGetUserName()
		' Log-on date and time are set before the Enable Log check, so the module fields are
		' filled even when logging is off.
		UserComputer = SYSGetComputerName
		Select Case LogFileType
			Case logfileTypeEnum.logfileApp
				LogOnDate = Format(Now(), "MM-dd-yyyy")
				LogOnTime = Format(Now(), "HH:mm:ss")

			Case logfileTypeEnum.logfileChempak
				CPLogOnDate = Format(Now(), "MM-dd-yyyy")
				CPLogOnTime = Format(Now(), "HH:mm:ss")

			Case logfileTypeEnum.logfileGSC
				GSCLogOnDate = Format(Now(), "MM-dd-yyyy")
				GSCLogOnTime = Format(Now(), "HH:mm:ss")
			Case logfileTypeEnum.logfileXTS
				XTSLogOnDate = Format(Now(), "MM-dd-yyyy")
				XTSLogOnTime = Format(Now(), "HH:mm:ss")
			Case logfileTypeEnum.logfileAPS
				APSLogOnDate = Format(Now(), "MM-dd-yyyy")
				APSLogOnTime = Format(Now(), "HH:mm:ss")
			Case logfileTypeEnum.logfileANS
				ANSLogOnDate = Format(Now(), "MM-dd-yyyy")
				ANSLogOnTime = Format(Now(), "HH:mm:ss")
			Case logfileTypeEnum.logfileSSL
				SSLLogOnDate = Format(Now(), "MM-dd-yyyy")
				SSLLogOnTime = Format(Now(), "HH:mm:ss")
			Case logfileTypeEnum.logfilePFA
				PFALogOnDate = Format(Now(), "MM-dd-yyyy")
				PFALogOnTime = Format(Now(), "HH:mm:ss")
		End Select


		'check whether the log is enabled
		lngRet = GetPrivateProfileString("FILE CONTROL", "Enable Log", "True", _
		   objString, objString.Capacity, LogFilePath)
		strEntry = objString.ToString
		strTemp = TrimNulls(strEntry)
		If ToUpperAFT(strTemp) <> "TRUE" Then Exit Sub


		'look at the previous log entries to see if this user logged on and did not logoff
		'if he is logged on and did not logoff then remove the entry (for now)

		'get the current users
		lngRet = GetPrivateProfileString("CURRENT USER INFO", "Number of Current Users", _
		   ToSTR(0), objString, objString.Capacity, LogFilePath)
		strEntry = objString.ToString
		Dim strString As String = TrimNulls(strEntry)

		'create an array to store the entries
		Dim bolTempCnt As Boolean
		Dim lintCurrCnt As Integer = CInteger(strString, bolTempCnt)
		ReDim sCurrentLog(lintCurrCnt)

		Dim ndx As Integer
		'read each value into the array
		For ndx = 1 To lintCurrCnt
			strTemp = "User" & ToSTR(ndx)
			lngRet = GetPrivateProfileString("CURRENT USER INFO", strTemp, "*Error*", _
			   objString, objString.Capacity, LogFilePath)
			strEntry = objString.ToString
			sCurrentLog(ndx) = TrimNulls(strEntry)
		Next ndx

		Dim intCurrLogLoc As Integer = 0

		'look at the current user file to see if this user already exists in the
		'current users file, which means this user did not get removed via the remove process
		For ndx = 1 To lintCurrCnt

			' Only the first entry with the same user and computer is considered.
			strNewFound = ParseUserName(sCurrentLog(ndx))

			If strNewFound = UserName Then


				'make sure that the user name and computer name are the same as the current user
				'the log off may not have been successful and we just updated the current users
				'file to let this new user on
				strNewFound = ParseUserComputer(sCurrentLog(ndx))

				'found the user in the list - prompt the user to remove the entry
				'if yes then remove the user and add the updated info with the new
				'log-in date and time
				If strNewFound = UserComputer Then
					' bolRemoveUser is set as soon as a match is found, whatever the answer. That
					' makes the usage log mark the older session as a log-off error.
					bolRemoveUser = True
					Dim strError As New System.Text.StringBuilder
					strError.AppendLine("There is an entry in the user log for:")
					strError.AppendLine()
					strError.Append(UserName).Append(" on ").Append(UserComputer).Append(" at ").Append(ParseLogOnDate(sCurrentLog(ndx))).Append(" ").
					 Append(ParseLogOnTime(sCurrentLog(ndx)))
					strError.Append(". This may have occurred because you are running ").Append(AFTAppName).Append(" more than once or there was an abnormal termination of ").Append(AFTAppName)
					strError.AppendLine(". If you are running more than once you should keep the previous entry.")
					strError.AppendLine()
					strError.AppendLine("Do you want to delete this previous entry and log a new one with the current information?")

					Dim intRet As System.Windows.Forms.DialogResult
					' With ShowUserLogMessages off the answer is No, so the old entry is kept and
					' a second one is added.
					If ShowUserLogMessages = True Then
						intRet = ShowMessage(strError, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
					Else
						intRet = System.Windows.Forms.DialogResult.No
					End If

					If intRet = System.Windows.Forms.DialogResult.Yes Then
						' A Yes makes the new entry overwrite the old one in place, so the number
						' of current users does not change.
						intCurrLogLoc = ndx
					End If

					Exit For
				End If
			End If
		Next ndx

		Dim bolRequireContact As Boolean = False
		lngRet = GetPrivateProfileString("FILE CONTROL", "Require Contact Info", "False", _
		   objString, objString.Capacity, LogFilePath)
		strEntry = objString.ToString
		strTemp = TrimNulls(strEntry)
		If ToUpperAFT(strTemp) = "TRUE" Then bolRequireContact = True

		'get the contact info
		Dim strFileName As String = INI_FileName
		' Contact details come from the program's settings file INI_FileName, not from the log
		' file. "Unknown" marks a missing key.
		lngRet = GetPrivateProfileString("CONTACT INFO", "Contact Name", "Unknown", _
		   objString, objString.Capacity, strFileName)
		strFileName = INI_FileName
		strEntry = objString.ToString
		ContactName = TrimNulls(strEntry)

		' The prompt appears only while the name is missing. UpdateContactInfo stores "N/A" on
		' cancel, so later log-ons do not prompt again.
		If ContactName = "Unknown" And bolRequireContact Then
			UpdateContactInfo()

			lngRet = GetPrivateProfileString("CONTACT INFO", "Contact Name", "Unknown", _
			   objString, objString.Capacity, strFileName)
			strFileName = INI_FileName
			strEntry = objString.ToString
			ContactName = TrimNulls(strEntry)
		End If
		lngRet = GetPrivateProfileString("CONTACT INFO", "Contact Phone", "Unknown", _
		   objString, objString.Capacity, strFileName)
		strFileName = INI_FileName
		strEntry = objString.ToString
		ContactPhone = TrimNulls(strEntry)

		lngRet = GetPrivateProfileString("CONTACT INFO", "Contact Location", "Unknown", _
		   objString, objString.Capacity, strFileName)
		strEntry = objString.ToString
		ContactLoc = TrimNulls(strEntry)

		'if not found and not get the insertion point, increment the number and
		'create a dummy array entry which we will set in the next section
		'this increments our maximum array size
		If intCurrLogLoc = 0 Then
			' Without a slot to replace, the entry is appended as the next key and the count goes
			' up by one.
			lintCurrCnt += 1
			ReDim Preserve sCurrentLog(lintCurrCnt)
			intCurrLogLoc = lintCurrCnt
		End If

		'record the new user in the log file
		Select Case LogFileType
			Case logfileTypeEnum.logfileApp
				sCurrentLog(intCurrLogLoc) = UserName & sep & UserComputer & sep & _
                   LogOnDate & sep & LogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
			Case logfileTypeEnum.logfileChempak
				sCurrentLog(intCurrLogLoc) = UserName & sep & UserComputer & sep & _
                  CPLogOnDate & sep & CPLogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
			Case logfileTypeEnum.logfileGSC
				sCurrentLog(intCurrLogLoc) = UserName & sep & UserComputer & sep & _
				  GSCLogOnDate & sep & GSCLogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
			Case logfileTypeEnum.logfileXTS
				sCurrentLog(intCurrLogLoc) = UserName & sep & UserComputer & sep & _
				  XTSLogOnDate & sep & XTSLogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
			Case logfileTypeEnum.logfileAPS
				sCurrentLog(intCurrLogLoc) = UserName & sep & UserComputer & sep & _
				  APSLogOnDate & sep & APSLogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
			Case logfileTypeEnum.logfileANS
				sCurrentLog(intCurrLogLoc) = UserName & sep & UserComputer & sep & _
				  ANSLogOnDate & sep & ANSLogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
			Case logfileTypeEnum.logfileSSL
				sCurrentLog(intCurrLogLoc) = UserName & sep & UserComputer & sep & _
				  SSLLogOnDate & sep & SSLLogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
			Case logfileTypeEnum.logfilePFA
				sCurrentLog(intCurrLogLoc) = UserName & sep & UserComputer & sep & _
				  PFALogOnDate & sep & PFALogOnTime & sep & ContactName & sep & ContactPhone & sep & ContactLoc
		End Select


		' License details are written only when a serial number above 0 is passed. The ELicense
		' type here follows elLicenseStandalone rather than NumNetUsers.
		If ProdSerialNum > 0 Then
			'record the base info in the log file
			Select Case LogTypeProtection
				Case protectmodeEnum.protectmodeToken
                    intRetVal = WritePrivateProfileString("TOKEN INFO", "Token Serial Number", ToSTR(ProdSerialNum), LogFilePath)
                    If NumNetUsers > 0 Then
                        intRetVal = WritePrivateProfileString("TOKEN INFO", "Max Num Users", ToSTR(NumNetUsers), LogFilePath)
                    Else
                        intRetVal = WritePrivateProfileString("TOKEN INFO", "Max Num Users", "1 stand-alone", LogFilePath)
                    End If
                Case protectmodeEnum.protectmodeHardwareKey
                    'no data for this section
				Case protectmodeEnum.protectmodeNetworkKey
                    intRetVal = WritePrivateProfileString("NETKEY INFO", "NetKey Serial Number", ToSTR(ProdSerialNum), LogFilePath)
                    If NumNetUsers > 0 Then
                        intRetVal = WritePrivateProfileString("NETKEY INFO", "Max Num Users", ToSTR(NumNetUsers), LogFilePath)
                    Else
                        intRetVal = WritePrivateProfileString("NETKEY INFO", "Max Num Users", "1 stand-alone", LogFilePath)
                    End If
                Case protectmodeEnum.protectmodeUSBKey
                    intRetVal = WritePrivateProfileString("USB KEY INFO", "Key Serial Number", ToSTR(ProdSerialNum), LogFilePath)
                    If NumNetUsers > 0 Then
                        intRetVal = WritePrivateProfileString("USB KEY INFO", "Max Num Users", ToSTR(NumNetUsers), LogFilePath)
                    Else
                        intRetVal = WritePrivateProfileString("USB KEY INFO", "Max Num Users", "1 stand-alone", LogFilePath)
                    End If
                Case protectmodeEnum.protectmodeELicense
                    intRetVal = WritePrivateProfileString("ELICENSE INFO", "License Code", elLicenseCode, LogFilePath)
                    If elLicenseStandalone Then
                        intRetVal = WritePrivateProfileString("ELICENSE INFO", "License Type", "Standalone", LogFilePath)
                    Else
                        intRetVal = WritePrivateProfileString("ELICENSE INFO", "License Type", "Network", LogFilePath)
                    End If
			End Select
		End If

		'update the file control date
		intRetVal = WritePrivateProfileString("FILE CONTROL", "Updated On", ToSTR(Now()), LogFilePath)


		'record the number of current users
		intRetVal = WritePrivateProfileString("CURRENT USER INFO", "Number of Current Users", ToSTR(lintCurrCnt), LogFilePath)


		'just record the one entry
		strTemp = "User" & ToSTR(intCurrLogLoc)
		' Only the changed key is written, because the other entries already match the file.
		intRetVal = WritePrivateProfileString("CURRENT USER INFO", strTemp, sCurrentLog(intCurrLogLoc), LogFilePath)


		'now check the "Log All Usage" flag to see if we log the user
		Dim bolLogAllUsage As Boolean = False
		lngRet = GetPrivateProfileString("FILE CONTROL", "Log All Usage", "False", _
		   objString, objString.Capacity, LogFilePath)
		strEntry = objString.ToString
		strTemp = TrimNulls(strEntry)
		If ToUpperAFT(strTemp) = "TRUE" Then bolLogAllUsage = True
		' Passing bolRemoveUser tells LogUserUsage to look for and mark this user's unclosed
		' entries.
		If bolLogAllUsage Then
			'if usage logging is on
			LogUserUsage(LogFileType, NumNetUsers, ProdSerialNum, bolRemoveUser)
		End If

	End Sub

	'function returns nothing for a null string passed
	'returns the string upto the null if a null terminates
	'the string. If there is no null in the string,
	'the trimmed string is returned.
	Private Function TrimNulls(ByRef InString As String) As String

		If EXE_Mode Then On Error Resume Next

		If String.IsNullOrEmpty(InString) Then
			Return ""
        Else
            ' For example, "abc" followed by a null and "x" gives "abc", and " abc " with no null
            ' gives "abc". Text before a null is not trimmed.
            Dim ndx As Integer = InString.IndexOf(System.Convert.ToChar(0))
            If ndx >= 0 Then
                If ndx = 0 Then
                    Return ""
                Else
                    Return InString.Substring(0, ndx)
                End If
            Else
                Return InString.Trim()
            End If
        End If

    End Function


	''' <summary>
    ''' allows the user to update the contact information when it is
    ''' a required field for entering
	''' </summary>
	''' <remarks></remarks>
	Private Sub UpdateContactInfo()

		If EXE_Mode Then On Error Resume Next

		Dim lresult As Integer
        Dim strMessg As String = "Please provide some contact information which will be used in the user log file."
        ShowMessage(strMessg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		' The current cursor is saved and set to the default for the dialog, then restored at the
		' end.
		Dim pointer As Cursor = Cursor.Current
		Cursor.Current = Cursors.Default
		Dim oform As New General_Textbox_Form
		With oform
			'enable the address and firm fields
			.LBL_Phone.Visible = True
			.TXT_Phone.Visible = True
			.LBL_Location.Visible = True
			.TXT_Location.Visible = True
            .chkOption.Visible = False

            .Text = AFTAppName & " User Log Contact Information"
            .LBL_Header.Text = "Contact &Name"

            Dim intAns As System.Windows.Forms.DialogResult = .ShowDialog(FORMMDI)
            ' Any result other than OK is treated as a cancel.
            If intAns <> System.Windows.Forms.DialogResult.OK Then
				'set the app name to N/A if the user selects cancel
				'as the user opted to not enter the info (writing N/A allows for
				'user to opt out of providing info)
				ContactName = "N/A"
				ContactPhone = "N/A"
				ContactLoc = "N/A"
			Else
				ContactName = .TXT_Name.Text.Trim
				ContactPhone = .TXT_Phone.Text.Trim
				ContactLoc = .TXT_Location.Text.Trim

				' Blank fields also become "N/A", so none of the three stored values is empty.
				If String.IsNullOrEmpty(ContactName) Then ContactName = "N/A"
				If String.IsNullOrEmpty(ContactPhone) Then ContactPhone = "N/A"

                If String.IsNullOrEmpty(ContactLoc) Then ContactLoc = "N/A"

            End If
		End With

		'write the info to the ini file
		ContactName = RemoveFluidComma(ContactName)
		' Values pass through RemoveFluidComma before they are stored and later joined into the
		' comma-separated log entries.
		ContactPhone = RemoveFluidComma(ContactPhone)
		ContactLoc = RemoveFluidComma(ContactLoc)

        Dim strFileName As String = INI_FileName
        ' Values are stored in INI_FileName so the next log-on reads them back without prompting.
        lresult = WritePrivateProfileString("CONTACT INFO", "Contact Name", _
           ContactName, strFileName)
        strFileName = INI_FileName
        lresult = WritePrivateProfileString("CONTACT INFO", "Contact Phone", _
           ContactPhone, strFileName)
        strFileName = INI_FileName
        lresult = WritePrivateProfileString("CONTACT INFO", "Contact Location", _
           ContactLoc, strFileName)

        Cursor.Current = pointer

    End Sub

    ''' <summary>
    ''' Reads one value of the log file into the buffer, doubling the buffer until the whole
    ''' value fits ("*Error*" when the key is missing). Returns the length read.
    ''' </summary>
    Private Function ReadWholeLogValue(Section As String, Key As String, Buffer As Text.StringBuilder, LogFilePath As String) As Integer
        Dim Length As Integer = GetPrivateProfileString(Section, Key, "*Error*", Buffer, Buffer.Capacity, LogFilePath)
        Do While Length >= Buffer.Capacity - 1
            Buffer.Capacity *= 2
            Length = GetPrivateProfileString(Section, Key, "*Error*", Buffer, Buffer.Capacity, LogFilePath)
        Loop
        Return Length
    End Function
End Module
