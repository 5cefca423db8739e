' Opens the Jet database the user picked, or the default file, and brings its schema up to version
' 2.8f one step at a time. After that it loads the form's data and switches the window to its main
' tabs. The stored version comes from tbl_Configuration; a missing version field first triggers a
' set of changes ending at 1.0.5. When isOlderVersion reports the stored version as older than
' 2.8f, a chain of If blocks runs, each changing the schema and moving DBversionNumber to the
' label the next block tests. On failure the version reached is written back so the next open
' resumes there. The shared activeConn and ASI_DB_File are set here and left open afterwards.
Imports ADODB
Imports GetLicenseKey
Imports System.IO

Partial Friend Class Main_Window
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Returns "OK" when the database ends at 2.8f, "Problem" when it ends at any other version,
    ''' and "Prelim" when control jumps to exitSub before any data is loaded. activeConn must not be
    ''' open yet, because it is opened below without a check.
    ''' </summary>
    Function openDatabase() As String
        ' The same recordset variable is used twice: first for the version query, and later for
        ' the audit rows moved in the 1.2 step.
        Dim recs As Recordset
        ' This value survives only on the two GoTo exitSub paths; every path that reaches the
        ' loading code below overwrites it.
        Dim retString As String = "Prelim"

        ' The wait cursor is set back to the default only near the end of the normal path, after
        ' ReadTenants_FromDB.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' An empty FileName means the file dialog was never confirmed. The default path is then
        ' used only if the checkbox allows it.
        If openFileDatabase.FileName = "" Then 'the user has not chosen a database
            If chkUseDefaultDB.Checked Then
                ASI_DB_File = DB_DEFAULT_PATH
            Else
                ' With no file and no default, the method returns "Prelim" without opening any
                ' connection.
                MsgBox("Pick the database to open")
                GoTo exitSub
            End If
        Else
            ' ASI_DB_File is used later as the target of the report table copies and of the
            ' partial upgrade copy, so it must hold the file actually opened.
            ASI_DB_File = openFileDatabase.FileName
        End If
        ' The path is put straight into the connection string. A failure to open is not caught
        ' here and leaves the method by exception.
        activeConn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ASI_DB_File & ";Jet OLEDB:Engine Type=5;")
        ' Ignore is a marker for "no upgrade question asked yet". The check before the second
        ' prompt relies on it, so the user is not asked twice.
        Dim msgResult As MsgBoxResult = MsgBoxResult.Ignore

        ' dbStructureOK false means an older build whose configuration has no usable version
        ' value, so it needs the first round of changes.
        Dim dbStructureOK As Boolean = True
        ' invalidDB is set for any failure of the version query other than the one error code
        ' treated as a missing field.
        Dim invalidDB As Boolean = False
        Dim DBversionNumber As String = ""
        ' Set only after the final 2.8f stamp is written. The Catch and Finally below use it to
        ' tell a complete upgrade from a partial one.
        Dim upgradeComplete As Boolean = False
        Try
            ' The Try catches COM errors first, so one error code can be told apart; any other
            ' exception type falls to the general handler.
            recs = activeConn.Execute("SELECT fDatabaseVersion FROM tbl_Configuration")
            ' A configuration table with no rows is handled like a missing version field, because
            ' there is no version value to read.
            If recs.EOF Then
                dbStructureOK = False
            End If
        Catch exc As System.Runtime.InteropServices.COMException
            If exc.ErrorCode = &H80040E10 Then 'there is no field fDatabaseVersion - so this is a new build
                dbStructureOK = False
            Else
                ' Every COM error other than the checked code counts as an unusable database.
                invalidDB = True
            End If
        Catch exc As Exception
            invalidDB = True
        End Try
        If invalidDB Then
            ' The End statement that follows stops the whole application at once; nothing after it
            ' in this method runs.
            MsgBox("Database may be corrupted.  Please contact your service provider for support.", MsgBoxStyle.Critical, "Invalid Database")
            End
        End If
        ' This block runs only for the missing-field or empty-table case. If the user answers Yes,
        ' it leaves DBversionNumber at "1.0.5", which then enters the main chain below.
        If Not dbStructureOK Then 'at database version 1.0.5
            ' MessageBox.Show returns a DialogResult that is stored in a MsgBoxResult. The Yes and
            ' No comparisons work because the two enumerations use the same numbers for those
            ' buttons.
            msgResult = MessageBox.Show("The database structure is not current.  Upgrade to current version (2.8f) now?", "Upgrade database?", MessageBoxButtons.YesNo)
            ' Answering No ends the application through the End in the Else branch; the database
            ' is left unchanged.
            If msgResult = MsgBoxResult.Yes Then
                Try
                    ' fTimerInstance is renamed by adding the new column, copying the values and
                    ' dropping the old column. If the ADD fails because the column exists, the
                    ' copy and the drop are skipped as well.
                    activeConn.Execute("ALTER TABLE tbl_Zone ADD fInstanceNumber INTEGER")
                    activeConn.Execute("UPDATE tbl_Zone SET fInstanceNumber = fTimerInstance")
                    activeConn.Execute("ALTER TABLE tbl_Zone DROP COLUMN fTimerInstance")
                Catch exc As System.Runtime.InteropServices.COMException
                    ' Only the "already exists" error is ignored, so running this step a second
                    ' time on a partly changed database does not stop it.
                    If exc.ErrorCode = &H80040E21 Then 'Field fInstanceNumber already exists in table tbl_Zone
                        ' ok
                    Else
                        ' Other errors are shown to the user, and the upgrade still moves on to
                        ' the next step.
                        MessageBox.Show(exc.ToString)
                    End If
                Catch exc As Exception
                    MessageBox.Show(exc.ToString)
                End Try
                ' *************************
                'next 
                Try
                    ' Both columns are added in one statement. If either already exists, the whole
                    ' statement fails and the UPDATE after it is skipped, so existing values are
                    ' kept.
                    activeConn.Execute("ALTER TABLE tbl_Zone ADD fObjectCode varchar(20), fAttribute varchar(50)")
                    ' Every existing zone row gets the same object code and attribute.
                    activeConn.Execute("UPDATE tbl_Zone SET fObjectCode = 'TIM', fAttribute = 'TimeRemaining'")
                Catch exc As System.Runtime.InteropServices.COMException
                    If exc.ErrorCode = &H80040E21 Then 'Field already exists in table tbl_Zone
                        ' ok
                    Else
                        MessageBox.Show(exc.ToString)
                    End If
                Catch exc As Exception
                    MessageBox.Show(exc.ToString)
                End Try
                ' ******************
                'next convert fText1 to fManagementCompany, fInt1 to fLastInvoiceNumber 
                Try
                    ' This statement also creates fDatabaseVersion, which is why the version query
                    ' above failed on these databases.
                    activeConn.Execute("ALTER TABLE tbl_Configuration ADD fManagementCompany varchar(100), fServiceProvider varchar(100), fServiceProviderPhone varchar(20), fDatabaseVersion varchar(12), fLastInvoiceNumber INTEGER")
                    ' The old generic columns are copied into the new named columns before they
                    ' are cleared two statements later; doing these in the other order would lose
                    ' the values.
                    activeConn.Execute("UPDATE tbl_Configuration SET fManagementCompany = fText1, fLastInvoiceNumber = fInt1")
                    ' Writing 1.0.5 here means a later open finds a version and skips this first
                    ' round, even if the main chain fails.
                    activeConn.Execute("UPDATE tbl_Configuration SET fDatabaseVersion = '1.0.5'")
                    ' The old columns are cleared, not dropped, so they stay in the table.
                    activeConn.Execute("UPDATE tbl_Configuration SET fText1 = NULL, fInt1 = NULL")
                Catch exc As Exception
                    ' Any failure in this group is only shown. DBversionNumber is still set to
                    ' 1.0.5 afterwards, so the chain below runs anyway.
                    MessageBox.Show(exc.ToString)
                End Try
                ' ******************
                'set the database version number
                DBversionNumber = "1.0.5"
            Else
                End
            End If
        Else
            ' master version is current 
            DBversionNumber = recs.Fields("fDatabaseVersion").Value
            ' The recordset is closed before the chain reuses the variable for the 1.2 step.
            recs.Close()
            recs = Nothing
        End If
        ' isOlderVersion decides between the two branches. A version it does not report as older,
        ' but that differs from 2.8f, gets a warning and no changes, and then makes the method
        ' return "Problem".
        If Not isOlderVersion(DBversionNumber, "2.8f") Then 'at current version
            ' success - now check against Sub-release version ("minor / point release")
            If DBversionNumber.Trim <> "2.8f".Trim Then
                ' This is only a message. The form still loads the data from this database.
                MsgBox("This database is at version " & DBversionNumber & " - was expecting version = 2.8f")
            End If
        Else 'upgrade the version number
            ' After the first-round changes msgResult already holds Yes, so a database coming from
            ' 1.0.5 continues without a second question.
            If msgResult = MsgBoxResult.Ignore Then 'if the user already said 'yes' to the update then don't ask again
                msgResult = MessageBox.Show("The database structure (" & DBversionNumber & ") is not current.  Upgrade to current version (2.8f) now?", "Upgrade database?", MessageBoxButtons.YesNo)
            End If
            ' Declining here skips the data loading and returns "Prelim". The database keeps its
            ' current version.
            If msgResult = MsgBoxResult.No Then
                GoTo exitSub
            End If
            ' Every block below tests DBversionNumber and then sets it to the label of the next
            ' block. A database found at one version therefore runs that block and every later
            ' block in order. For example, 2.7i runs the 2.7i, 2.7j, 2.7k, 2.8 and 2.8a to 2.8e
            ' blocks, and ends at 2.8f.
            Try
                ' Adds a management company address link and inserts a placeholder address row
                ' with blank street and city. The new row's key is stored in the configuration.
                If DBversionNumber = "1.0.5" Then
                    activeConn.Execute("ALTER TABLE tbl_Configuration ADD rManagementCompanyAddress varchar(20), fDBKey varchar(255)")
                    ' The key is created before the INSERT because it is needed twice: for the new
                    ' address row and for the configuration reference written a few lines later.
                    Dim streetKey As String = CreatePrimaryKey(TBL_ADDRESS)
                    activeConn.Execute("INSERT INTO tbl_Address(fPK, fStreet, fCity, rState_Province, fDescription) " &
                                       " VALUES ('" & streetKey & "', ' ', ' ', '" & PK_CALIFORNIA & "', 'Mailing Address')")
                    activeConn.Execute("ALTER TABLE tbl_Pending_Overrides ADD fOverrideType INTEGER")
                    ' The stored stamp written here is set together with the address link in a
                    ' single UPDATE. The chain itself goes on from the variable value set next.
                    activeConn.Execute("UPDATE tbl_Configuration SET rManagementCompanyAddress = '" & streetKey & "', fDatabaseVersion = '1.07'")

                    DBversionNumber = "1.0.7"
                End If
                If DBversionNumber = "1.0.7" Then
                    activeConn.Execute("ALTER TABLE tbl_User ADD fPhoneNumber varchar(30)")
                    DBversionNumber = "1.0.8"
                End If
                ' Several older labels share this step, so a database stamped at any of them goes
                ' through the same move of the call confirmation fields.
                If DBversionNumber = "1.0.8" OrElse DBversionNumber = "1.0.9" OrElse DBversionNumber = "1.1.0" OrElse DBversionNumber = "1.1.2" OrElse DBversionNumber = "1.2" Then
                    ' it is possible that the database is not at version 1.2 - the objective for this stage is to move fCallConfirmedDate and fCallConfirmedTime 
                    ' from tbl_Activity_Audit to tbl_Executed_Overrides (where they are meaningful)
                    recs = activeConn.Execute("SELECT fCallConfirmedDate, fCallConfirmedTime, fPK FROM tbl_Activity_Audit")
                    ' The target columns must exist before the loop writes to them. The source
                    ' rows were already read into recs by the SELECT above.
                    activeConn.Execute("ALTER TABLE tbl_Executed_Overrides ADD fCallConfirmedDate DateTime, fCallConfirmedTime DateTime")
                    ' Each pass sends one parameterized UPDATE for one audit row. With no audit
                    ' rows the loop body never runs, and the columns are still dropped.
                    While Not recs.EOF
                        ' Each audit row's confirmation date and time go to every executed
                        ' override whose rActivity equals that audit row's fPK. They go in as
                        ' parameters, so a Null stays Null and no date is read in the locale.
                        Dim cmdConfirmed As New ADODB.Command
                        ' A new Command is built for every row, so the parameter list always holds
                        ' exactly three entries in the order of the question marks.
                        cmdConfirmed.ActiveConnection = activeConn
                        cmdConfirmed.CommandText = "UPDATE tbl_Executed_Overrides SET fCallConfirmedTime = ?, fCallConfirmedDate = ? WHERE rActivity = ?"
                        cmdConfirmed.Parameters.Append(cmdConfirmed.CreateParameter("Time", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, 8, recs.Fields("fCallConfirmedTime").Value))
                        cmdConfirmed.Parameters.Append(cmdConfirmed.CreateParameter("Date", ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, 8, recs.Fields("fCallConfirmedDate").Value))
                        ' The third parameter matches the audit row's key against rActivity. Its
                        ' declared size is 20, the same width as the varchar(20) key columns used
                        ' in this schema.
                        cmdConfirmed.Parameters.Append(cmdConfirmed.CreateParameter("Activity", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 20, recs.Fields("fPK").Value))
                        cmdConfirmed.Execute()
                        recs.MoveNext()
                    End While
                    ' The recordset is closed before the DROP. The source columns are dropped only
                    ' after every row has been copied.
                    recs.Close()
                    activeConn.Execute("ALTER TABLE tbl_Activity_Audit DROP COLUMN fCallConfirmedTime, fCallConfirmedDate")

                    DBversionNumber = "1.3"
                End If
                If DBversionNumber = "1.3" Then
                    ' Duration columns are added to the audit, pending and executed tables in the
                    ' same step.
                    activeConn.Execute("ALTER TABLE tbl_Activity_Audit ADD fDurationMinutes INTEGER")
                    activeConn.Execute("ALTER TABLE tbl_Pending_Overrides ADD fDurationMinutes INTEGER")
                    ' Adds the scheduler and state columns used by executed overrides. Rows that
                    ' already exist get their starting values from the next statement.
                    activeConn.Execute("ALTER TABLE tbl_Executed_Overrides ADD fDurationMinutes INTEGER,fSchedulerExecuteTime DateTime, fSchedulerExecuteDate DateTime, fCancelled INTEGER, " &
                                       " fExecuted INTEGER, fExecuteTryCount INTEGER, fType INTEGER")
                    ' Existing rows are all marked executed and not cancelled, with zero tries and
                    ' duration, since they predate these columns.
                    activeConn.Execute("UPDATE tbl_Executed_Overrides SET fCancelled = 0, fDurationMinutes = 0, fExecuteTryCount = 0, fExecuted = 1, fType = 1")
                    DBversionNumber = "1.5"
                End If
                If DBversionNumber = "1.5" Then
                    activeConn.Execute("ALTER TABLE tbl_Activity_Audit ADD fCallingNumber varchar(40)")
                    DBversionNumber = "1.5a"
                End If
                If DBversionNumber = "1.5a" Then
                    ' Logins are built from the first letter of the first name plus the last name.
                    ' For example, "Ann" and "Lee" give "ALee". In Jet the + operator returns Null
                    ' when either part is Null.
                    activeConn.Execute("ALTER TABLE tbl_User ADD fLogin varchar(40)")
                    activeConn.Execute("UPDATE tbl_User SET fLogin = LEFT(fFirstName,1) + fLastName")
                    DBversionNumber = "1.5b"
                End If
                If DBversionNumber = "1.5b" Then
                    ' Creates the web session table with no key constraint; fPK is only a
                    ' varchar(20) column.
                    activeConn.Execute("CREATE TABLE tbl_WebSessions (fPK varchar(20), rUser varchar(20), fCreatedDate DateTime, fCreatedTime DateTime, fLastActiveTime DateTime, fLastActiveDate DateTime)")
                    DBversionNumber = "1.5c"
                End If
                If DBversionNumber = "1.5c" Then
                    activeConn.Execute("ALTER TABLE tbl_Activity_Audit ADD rSession varchar(20) ")
                    DBversionNumber = "1.5d"
                End If
                If DBversionNumber = "1.5d" Then
                    ' The DEFAULT gives new configuration rows a starting text value for the web
                    ' address.
                    activeConn.Execute("ALTER TABLE tbl_Configuration ADD fWebURL varchar(255) DEFAULT 'http://'")
                    DBversionNumber = "1.5e"
                End If
                If DBversionNumber = "1.5e" Then
                    activeConn.Execute("ALTER TABLE tbl_Executed_Overrides ADD fCurtailed INTEGER, fCurtailedDate DateTime, fCurtailedTime DateTime")
                    ' Existing executed overrides are marked as not curtailed; the two curtailed
                    ' time columns stay Null.
                    activeConn.Execute("UPDATE tbl_Executed_Overrides SET fCurtailed = 0")
                    DBversionNumber = "1.5f"
                End If
                If DBversionNumber = "1.5f" Then
                    activeConn.Execute("ALTER TABLE tbl_Executed_Overrides ADD rCurtailedRequest varchar(20) DEFAULT ''")
                    DBversionNumber = "1.5g"
                End If
                If DBversionNumber = "1.5g" Then
                    ' Two tables are changed in one step; both columns default to empty strings.
                    activeConn.Execute("ALTER TABLE tbl_Configuration ADD rMasterTenant varchar(20) DEFAULT '' ")
                    activeConn.Execute("ALTER TABLE tbl_Tenant ADD fLogoFile varchar(255) DEFAULT ''")
                    DBversionNumber = "1.5h"
                End If
                If DBversionNumber = "1.5h" Then
                    ' The three notification flags are added as BIT columns without defaults, so
                    ' existing users hold no value for them.
                    activeConn.Execute("ALTER TABLE tbl_User ADD fEmail varchar(255), fNotifyMyZone BIT , fNotifyAnyZone BIT , fNotifyExpiring BIT")
                    DBversionNumber = "1.5i"
                End If
                If DBversionNumber = "1.5i" Then
                    activeConn.Execute("ALTER TABLE tbl_User ADD fAccountAdministrator BIT ")
                    ' Existing users are made non-administrators. The label then jumps from the
                    ' 1.5 series to 2.1a.
                    activeConn.Execute("UPDATE tbl_User SET fAccountAdministrator = 0")
                    DBversionNumber = "2.1a"
                End If
                If DBversionNumber = "2.1a" Then
                    ' The session timeout defaults to 5, and the install folder gets a fixed
                    ' default path.
                    activeConn.Execute("ALTER TABLE tbl_Configuration ADD fSessionTimeout INTEGER DEFAULT 5, " _
                                        & " fInstallFolder varchar(255) DEFAULT 'c:\IxvoLor\webServer\IxvoLor\' ")
                    DBversionNumber = "2.1b"
                End If
                If DBversionNumber = "2.1b" Then
                    ' With these defaults a request may last from 0 h 30 min up to 10 h 0 min.
                    activeConn.Execute("ALTER TABLE tbl_Configuration ADD " _
                                       & " fMAXRequestHours INTEGER DEFAULT 10, " _
                                       & " fMAXRequestMinutes INTEGER DEFAULT 0, " _
                                       & " fMINRequestHours INTEGER DEFAULT 0, " _
                                       & " fMINRequestMinutes INTEGER DEFAULT 30 ")
                    DBversionNumber = "2.1c"
                End If
                If DBversionNumber = "2.1c" Then
                    ' The process account columns hold a user name, password and domain as plain
                    ' varchar columns.
                    activeConn.Execute("ALTER TABLE tbl_Configuration ADD " _
                                       & " fProcessUsername varchar(50), fProcessUserPassword varchar(50), " _
                                       & " fProcessUserDomain varchar(50)")
                    DBversionNumber = "2.3a"
                End If
                If DBversionNumber = "2.3a" Then
                    ' Creates a status table for scheduler and login timestamps. The next
                    ' statement seeds it with a single row.
                    activeConn.Execute("CREATE TABLE tbl_Status " _
                                       & " (fPK varchar(20), " _
                                       & " fSchedulerLastTime DateTime, fSchedulerLastDate DateTime, " _
                                       & " fLastLoginDate DateTime, fLastLoginTime DateTime)")
                    ' Only the key is filled; all timestamp columns of this row start as Null.
                    activeConn.Execute("INSERT INTO tbl_Status(fPK) VALUES ('18000000000000000000')")
                    DBversionNumber = "2.4a"
                End If
                If DBversionNumber = "2.4a" Then
                    activeConn.Execute("ALTER TABLE tbl_Configuration ADD " _
                                       & " fManagementPhone varchar(20), fManagementEmail varchar(70) ")
                    DBversionNumber = "2.5a"
                End If
                If DBversionNumber = "2.5a" Then
                    ' Creates the maintenance schedule table. It has no key column, and its single
                    ' default row is inserted next.
                    activeConn.Execute("CREATE TABLE tbl_DB_Maintenance(fEnabled BIT, " _
                                       & " fScheduleDOW varchar(15), fLastCompactDate DateTime, fLastCompactTime DateTime, " _
                                       & " fScheduleTOD DateTime)")
                    ' The default maintenance row is inserted in its own Try with an empty Catch.
                    ' If the insert fails, the chain still moves on and the table stays empty.
                    Try
                        activeConn.Execute("INSERT INTO tbl_DB_Maintenance (fEnabled, fScheduleDOW, fScheduleTOD) " _
                            & " VALUES (" & vbTrue & ",'Weekdays',#11/23/2008 11:00 AM#)")
                    Catch exc5 As Exception
                    End Try
                    DBversionNumber = "2.5b"
                End If
                If DBversionNumber = "2.5b" Then
                    ' Adds an event table for network link resets, and in the next statement a
                    ' link address column on zones.
                    activeConn.Execute("CREATE TABLE tbl_Etherlink_Events(fPK varchar(20), " _
                                       & " fIP_Address varchar(20), fCreated DateTime, fResetTimestamp DateTime)")
                    activeConn.Execute("ALTER TABLE tbl_Zone ADD fEtherlink_Address varchar(20)")
                    DBversionNumber = "2.5c"
                End If
                If DBversionNumber = "2.5c" Then
                    activeConn.Execute("ALTER TABLE tbl_Etherlink_Events ADD rOverride varchar(20) ")
                    DBversionNumber = "2.5d"
                End If
                If DBversionNumber = "2.5d" Then
                    ' Creates a change log table recording old and new values per field, with the
                    ' user and a timestamp.
                    activeConn.Execute("CREATE TABLE tbl_Change_Tracker " _
                                       & " (fPK varchar(20), fRecordChangedPK varchar(20), " _
                                       & " fFieldName varchar(255), fTimeStamp DateTime, rUser varchar(20), fOldValue varchar(255), fNewValue varchar(255) )")
                    DBversionNumber = "2.5e"
                End If
                If DBversionNumber = "2.5e" Then
                    activeConn.Execute("ALTER TABLE tbl_Executed_Overrides ADD rRecurringRequest varchar(20)")
                    DBversionNumber = "2.5f"
                End If
                If DBversionNumber = "2.5f" Then
                    ' Segments that already exist start at minute 0 through the following UPDATE.
                    activeConn.Execute("ALTER TABLE tbl_Schedule_Segments ADD fStartMinute INTEGER")
                    activeConn.Execute("UPDATE tbl_Schedule_Segments SET fStartMinute = 0")
                    DBversionNumber = "2.5g"
                End If
                If DBversionNumber = "2.5g" Then
                    ' vbTrue is concatenated into the SQL as -1, the value Jet stores for True, so
                    ' existing configurations switch to the new invoice calculator.
                    activeConn.Execute("ALTER TABLE tbl_Configuration ADD fUseNewInvoiceCalculator BIT")
                    activeConn.Execute("UPDATE tbl_Configuration SET fUseNewInvoiceCalculator = " & vbTrue)
                    DBversionNumber = "2.5h"
                End If
                If DBversionNumber = "2.5h" Then
                    ' Adds the invoice and site display settings in one ALTER. The UPDATE after it
                    ' fills them for the existing configuration row.
                    activeConn.Execute("ALTER TABLE tbl_Configuration ADD fInvoiceSummaryText varchar(30), " _
                                       & "fInvoiceShowsZoneNumber BIT  , fInvoiceForMinRequestLength BIT, " _
                                       & "fSiteFooterText varchar(60), fShowLeftFooterImage BIT, fShowRightFooterImage BIT , " _
                                       & "fUseDefaultWebsite BIT, fShowInvoiceFooterSection BIT, fShowInvoiceNumber BIT  , " _
                                       & "fTenantsCanInvoice BIT, fTenantsCanEditUsers BIT, fShowRateControlType BIT, " _
                                       & "fRightFooterIconAdjustment INTEGER ")
                    ' vbFalse goes into the text as 0 and vbTrue as -1, so all flags get defined
                    ' values. The footer icon adjustment starts at 0.
                    activeConn.Execute("UPDATE tbl_Configuration SET fInvoiceSummaryText = 'Afterhours HVAC and Lighting', fInvoiceForMinRequestLength = " _
                                       & vbFalse & ", fInvoiceShowsZoneNumber = " & vbFalse & ", " _
                                       & "fSiteFooterText = 'Afterhours Building Service Website', fShowLeftFooterImage = " & vbTrue & ", fShowRightFooterImage = " & vbTrue & " , " _
                                       & "fShowInvoiceNumber = " & vbTrue & ", fUseDefaultWebsite = " & vbTrue & ", fShowInvoiceFooterSection = " & vbTrue & ", " _
                                       & "fTenantsCanInvoice = " & vbTrue & ", fTenantsCanEditUsers = " & vbTrue & ", fShowRateControlType = " & vbTrue & ", " _
                                       & "fRightFooterIconAdjustment = 0")
                    ' Existing users start without the super user flag.
                    activeConn.Execute("ALTER TABLE tbl_User ADD fSuperUser BIT")
                    activeConn.Execute("UPDATE tbl_User SET fSuperUser = " & vbFalse)
                    DBversionNumber = "2.5i"
                End If
                If DBversionNumber = "2.5i" Then

                    ' The main connection is closed here. The report tables are then written into
                    ' the main file through a second connection to the reports file.
                    activeConn.Close()

                    ' The reports file is opened from a fixed absolute path, not from a path
                    ' relative to ASI_DB_File.
                    Dim ZD_reports As New Connection
                    Try
                        ZD_reports.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\IxvoLor\DB\Reports_Data.mdb;Jet OLEDB:Engine Type=5;")

                        ' SELECT INTO with an IN clause creates each table in the main database
                        ' file and copies all its rows from the reports file. These statements
                        ' fail if a table of the same name already exists there.
                        ZD_reports.Execute("SELECT * INTO tbl_Report_ColumnFormat " _
                       & "IN '" & ASI_DB_File & "' FROM tbl_Report_ColumnFormat")
                        ZD_reports.Execute("SELECT * INTO tbl_Report_Columns " _
                                           & "IN '" & ASI_DB_File & "' FROM tbl_Report_Columns")
                        ZD_reports.Execute("SELECT * INTO tbl_Report_SortBy " _
                                           & "IN '" & ASI_DB_File & "' FROM tbl_Report_SortBy")
                        ZD_reports.Execute("SELECT * INTO tbl_Report_SQL " _
                                           & "IN '" & ASI_DB_File & "' FROM tbl_Report_SQL")
                        ZD_reports.Execute("SELECT * INTO tbl_Reports " _
                                           & "IN '" & ASI_DB_File & "' FROM tbl_Reports")

                    Finally
                        ' The main connection is reopened also when a copy failed, so the version
                        ' stamp below can be written, and then the reports connection is closed.
                        activeConn = New Connection
                        ' This is a new Connection object. Code outside this method that held the
                        ' old activeConn object does not see the reopened connection.
                        activeConn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ASI_DB_File & ";Jet OLEDB:Engine Type=5;")
                        ' If the reports file failed to open, this Close raises an error, and the
                        ' outer Catch handles it like any other failed step.
                        ZD_reports.Close()
                    End Try
                    DBversionNumber = "2.6a"
                End If
                If DBversionNumber = "2.6a" Then
                    ' Links a user to alternate user identities. Later report SQL joins tbl_User
                    ' through this table twice, as LinkedUser and RootUser.
                    activeConn.Execute("CREATE TABLE rel_User_AlternateID (rUser varchar(20), " _
                                       & " rAlternate varchar(20))")
                    activeConn.Execute("ALTER TABLE tbl_Activity_Audit ADD rOriginalLogin varchar(20)")
                    activeConn.Execute("ALTER TABLE tbl_User ADD fIndirectLogin BIT")
                    ' Existing users are not indirect logins; rRootUser is added without a value.
                    activeConn.Execute("UPDATE tbl_User SET fIndirectLogin = " & vbFalse)
                    activeConn.Execute("ALTER TABLE tbl_User ADD rRootUser varchar(20)")
                    ' Adds report definition 16 to the report tables copied in the previous step.
                    ' Its tbl_Report_SQL, column, format and sort rows all point at this fPK.
                    activeConn.Execute("INSERT INTO  tbl_Reports (fPK, fName, fValue," _
                                       & "fEnabled, fUseDateFilters, fStartDateField," _
                                       & "fEndDateField, fTenantReport,fAdministratorReport) VALUES " _
                                       & "('30000000000000000016','My Linked Login Requests','MyLinkedRequests',1,1,'fStartDate','fEndDate',1,0)")
                    ' fType 1 rows hold the select list, fType 2 rows the FROM clause and fType 3
                    ' rows the condition. In this list RootUser.fFullName is position 0, and
                    ' fExecuted appears at both 6 and 10.
                    activeConn.Execute("INSERT INTO  tbl_Report_SQL (fPK, rReport, fIndex, fSQL, fType) " _
                                       & "VALUES ('35000000000000000050','30000000000000000016',1,'RootUser.fFullName " _
                                       & ", LinkedUser.fFullName , fStartDate, fStartTime, fTimeDuration, " _
                                       & "fDurationMinutes, fExecuted, subTenant.fName, tbl_Zone.fName, fZoneNumber, fExecuted, fCancelled',1)	")
                    ' The join text is split over two fType 2 rows with fIndex 1 and 2. The
                    ' brackets opened here are closed in the next row, so the parts only form
                    ' valid SQL when joined in fIndex order.
                    activeConn.Execute("INSERT INTO  tbl_Report_SQL (fPK, rReport, fIndex, fSQL, fType) " _
                                       & "VALUES ('35000000000000000051','30000000000000000016',1,' " _
                                       & "((((tbl_Executed_Overrides INNER JOIN tbl_User AS LinkedUser " _
                                       & "ON tbl_Executed_Overrides.rRequestingUser = LinkedUser.fPK) " _
                                       & "INNER JOIN rel_USER_AlternateID ON LinkedUser.fPK = rel_User_AlternateID.rAlternate) ',2)	")
                    activeConn.Execute("INSERT INTO  tbl_Report_SQL (fPK, rReport, fIndex, fSQL, fType) " _
                                       & "VALUES ('35000000000000000052','30000000000000000016',2,' " _
                                       & "INNER JOIN tbl_User AS RootUser ON rel_User_AlternateID.rUser = RootUser.fpK ) " _
                                       & "INNER JOIN tbl_Tenant AS SubTenant ON LinkedUser.rTenant = SubTenant.fPK) " _
                                       & "INNER JOIN tbl_Zone on tbl_Executed_Overrides.rZone = tbl_Zone.fPK ',2)	")
                    ' The doubled single quotes become one quote inside the stored text, so the
                    ' condition reads RootUser.fPK = '-currentuser-' with the placeholder kept
                    ' literally.
                    activeConn.Execute("INSERT INTO  tbl_Report_SQL (fPK, rReport, fIndex, fSQL, fType) " _
                                       & "VALUES ('35000000000000000053','30000000000000000016',1,' RootUser.fPK = " _
                                       & "''-currentuser-'' ',3)	")

                    ' The fItemSelect numbers match zero-based positions in the select list above.
                    ' Date takes 2 and 3 (fStartDate and fStartTime, joined by a space), and Zone
                    ' # takes 9 (fZoneNumber).
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                       & " fItemSelect, fItemSelect2, fSeparator) " _
                                       & "VALUES ('31000000000000000080','30000000000000000016',1,'Date',2,3,' ')	")
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName, " _
                                       & "fItemSelect, fItemSelect2, fSeparator) " _
                                       & "VALUES ('31000000000000000081','30000000000000000016',2,'Zone #',9,NULL,'')	")
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName, " _
                                       & "fItemSelect, fItemSelect2, fSeparator) " _
                                       & "VALUES ('31000000000000000082','30000000000000000016',3,'Zone',8,NULL,NULL)")
                    ' Length takes positions 4 and 5, fTimeDuration and fDurationMinutes, joined
                    ' by a colon.
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                       & " fItemSelect, fItemSelect2, fSeparator) " _
                                       & "VALUES ('31000000000000000084','30000000000000000016',4,'Length',4,5,':')	")
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                       & " fItemSelect, fItemSelect2, fSeparator) " _
                                       & "VALUES ('31000000000000000086','30000000000000000016',5,'Tenant',7,NULL,NULL)	")
                    ' The column titles carry an HTML line break, splitting the header over two
                    ' lines where it is shown as HTML. Activated takes 10 and Cancelled takes 11.
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                       & " fItemSelect, fItemSelect2, fSeparator) " _
                                       & "VALUES ('31000000000000000087','30000000000000000016',6,'Activ<BR/>ated?',10,NULL,NULL)	")
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                      & " fItemSelect, fItemSelect2, fSeparator) " _
                                      & "VALUES ('31000000000000000088','30000000000000000016',7,'Cancel<BR/>ed?',11,NULL,NULL)	")

                    ' The formats attach to the Date column by its fPK. fFormat applies to the
                    ' date part and fFormat2 to the time part.
                    activeConn.Execute("INSERT INTO  tbl_Report_ColumnFormat (fPK, rReportColumn,fFormat, fFormat2) " _
                                       & "VALUES ('33000000000000000023','31000000000000000080','M/d/yy','h:mmt')	")
                    ' Only the second part of Length gets a format. With the .NET custom format
                    ' "0#", 5 minutes shows as 05, so 2 hours 5 minutes reads 2:05.
                    activeConn.Execute("INSERT INTO  tbl_Report_ColumnFormat (fPK, rReportColumn,fFormat, fFormat2) " _
                                       & "VALUES ('33000000000000000024','31000000000000000084',NULL,'0#')	")

                    ' Three sort choices are added for report 16, ordered by fSortIndex. Each
                    ' fSQLOrder is an ORDER BY list.
                    activeConn.Execute("INSERT INTO  tbl_Report_SortBy (fPK, fSortIndex, fLabelText, fSQLOrder, rReport) " _
                                       & "VALUES ('34000000000000000050',1,'Date','fStartDate, fStartTime, fZoneNumber ','30000000000000000016')	")
                    activeConn.Execute("INSERT INTO  tbl_Report_SortBy (fPK, fSortIndex, fLabelText, fSQLOrder, rReport) " _
                                       & "VALUES ('34000000000000000051',2,'Zone #','fZoneNumber, fStartDate, fStartTime ','30000000000000000016')	")

                    activeConn.Execute("INSERT INTO  tbl_Report_SortBy (fPK, fSortIndex, fLabelText, fSQLOrder, rReport) " _
                                       & "VALUES ('34000000000000000052',3,'SuperUser','RootUser.fFullName , fStartDate, fStartTime','30000000000000000016')	")
                    DBversionNumber = "2.6b"
                End If
                If DBversionNumber = "2.6b" Then
                    ' Rewrites the stored condition of one existing report SQL row. The
                    ' placeholder tokens inside the # date delimiters are stored as text, and rows
                    ' marked cancelled or executed are excluded.
                    activeConn.Execute("UPDATE tbl_Report_SQL SET fSQL = 'tbl_User.fDeleted = 0 AND " _
                                       & "tbl_Tenant.fDeleted = 0 AND ((fStartDate =#-currentdate-#" _
                                       & " AND fStartTime >=#-currenttime-#) OR fStartDate > #-currentdate-#) " _
                                       & "AND fExecuted=0 AND (fCancelled IS NULL or fCancelled = 0)' " _
                                       & "WHERE fPK = '35000000000000000033' ")
                    ' Every existing tenant starts as a non-supervisor tenant.
                    activeConn.Execute("ALTER TABLE tbl_Tenant ADD fSupervisorTenant  BIT")
                    activeConn.Execute("UPDATE tbl_Tenant SET fSupervisorTenant = " & vbFalse)
                    DBversionNumber = "2.7a"
                End If
                If DBversionNumber = "2.7a" Then
                    ' After the next two UPDATEs, report 16 is the only existing report limited to
                    ' supervisor tenants.
                    activeConn.Execute("ALTER TABLE tbl_Reports ADD fSupervisorTenantOnly BIT ")
                    activeConn.Execute("UPDATE tbl_Reports SET fSupervisorTenantOnly = " & vbFalse _
                                       & " WHERE NOT fPK = '30000000000000000016' ")
                    activeConn.Execute("UPDATE tbl_Reports SET fSupervisorTenantOnly = " & vbTrue _
                                       & " WHERE fPK = '30000000000000000016' ")
                    ' Report 17 is added as both a tenant and an administrator report, and is
                    ' limited to supervisor tenants.
                    activeConn.Execute("INSERT INTO  tbl_Reports (fPK, fName, fValue," _
                                       & "fEnabled, fUseDateFilters, fStartDateField," _
                                       & "fEndDateField, fTenantReport,fAdministratorReport, fSupervisorTenantOnly) VALUES " _
                                       & "('30000000000000000017','All Linked Login Requests','AllLinkedRequests',1,1,'fStartDate','fEndDate',1,1,1)")

                    ' Report 17 puts fExecuted first, at position 0. Its later columns use the
                    ' same positions as report 16, except that fCancelled is now 10.
                    activeConn.Execute("INSERT INTO  tbl_Report_SQL (fPK, rReport, fIndex, fSQL, fType) " _
                                        & "VALUES ('35000000000000000060','30000000000000000017',1,' fExecuted " _
                                        & ", LinkedUser.fFullName , fStartDate, fStartTime, fTimeDuration, " _
                                        & "fDurationMinutes, fExecuted, subTenant.fName, tbl_Zone.fName, fZoneNumber, fCancelled',1)	")
                    ' This join opens five brackets, which are closed across the three fType 2
                    ' rows with fIndex 1, 2 and 3. Changing any of them means keeping the bracket
                    ' count balanced.
                    activeConn.Execute("INSERT INTO  tbl_Report_SQL (fPK, rReport, fIndex, fSQL, fType) " _
                                       & "VALUES ('35000000000000000061','30000000000000000017',1,' " _
                                       & "(((((tbl_Executed_Overrides INNER JOIN tbl_User AS LinkedUser " _
                                       & "ON tbl_Executed_Overrides.rRequestingUser = LinkedUser.fPK) " _
                                       & "INNER JOIN rel_USER_AlternateID ON LinkedUser.fPK = rel_User_AlternateID.rAlternate) ',2)	")
                    activeConn.Execute("INSERT INTO  tbl_Report_SQL (fPK, rReport, fIndex, fSQL, fType) " _
                                       & "VALUES ('35000000000000000062','30000000000000000017',2,' " _
                                       & "INNER JOIN tbl_User AS RootUser ON rel_User_AlternateID.rUser = RootUser.fpK ) " _
                                       & "INNER JOIN tbl_Tenant AS SubTenant ON LinkedUser.rTenant = SubTenant.fPK) '" _
                                       & ",2)	")
                    activeConn.Execute("INSERT INTO  tbl_Report_SQL (fPK, rReport, fIndex, fSQL, fType) " _
                                       & "VALUES ('35000000000000000063','30000000000000000017',3,'  " _
                                       & "INNER JOIN tbl_Zone on tbl_Executed_Overrides.rZone = tbl_Zone.fPK) " _
                                       & "INNER JOIN tbl_Tenant AS RootTenant ON RootUser.rTenant = RootTenant.fpK',2)	")
                    ' The condition filters on the current tenant's placeholder instead of the
                    ' current user, as report 16 does.
                    activeConn.Execute("INSERT INTO  tbl_Report_SQL (fPK, rReport, fIndex, fSQL, fType) " _
                                       & "VALUES ('35000000000000000064','30000000000000000017',1,' RootTenant.fPK = " _
                                       & "''-currenttenant-'' ',3)	")

                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                       & " fItemSelect, fItemSelect2, fSeparator) " _
                                       & "VALUES ('31000000000000000090','30000000000000000017',1,'Date',2,3,' ')	")
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                      & " fItemSelect, fItemSelect2, fSeparator) " _
                                      & "VALUES ('31000000000000000091','30000000000000000017',2,'Zone #',9,NULL,'')	")
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                       & " fItemSelect, fItemSelect2, fSeparator) " _
                                       & "VALUES ('31000000000000000092','30000000000000000017',3,'Zone',8,NULL,NULL)")
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                       & " fItemSelect, fItemSelect2, fSeparator) " _
                                       & "VALUES ('31000000000000000094','30000000000000000017',4,'Length',4,5,':')	")
                    ' The User column takes position 1, LinkedUser.fFullName.
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                       & " fItemSelect, fItemSelect2, fSeparator) " _
                                       & "VALUES ('31000000000000000095','30000000000000000017',5,'User',1,NULL,NULL)	")
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                       & " fItemSelect, fItemSelect2, fSeparator) " _
                                       & "VALUES ('31000000000000000096','30000000000000000017',6,'Tenant',7,NULL,NULL)	")
                    ' Activated? takes position 0, the leading fExecuted, and Canceled? takes 10,
                    ' fCancelled.
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                       & " fItemSelect, fItemSelect2, fSeparator) " _
                                     & "VALUES ('31000000000000000097','30000000000000000017',7,'Activated?',0,NULL,NULL)	")
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                      & " fItemSelect, fItemSelect2, fSeparator) " _
                                      & "VALUES ('31000000000000000098','30000000000000000017',8,'Canceled?',10,NULL,NULL)	")

                    ' Only the Length column of report 17 gets a format, again "0#" on its minutes
                    ' part.
                    activeConn.Execute("INSERT INTO  tbl_Report_ColumnFormat (fPK, rReportColumn,fFormat, fFormat2) " _
                                       & "VALUES ('33000000000000000034','31000000000000000094',NULL,'0#')	")

                    ' The sort choices mirror those of report 16, except that the third one sorts
                    ' by the linked user's name.
                    activeConn.Execute("INSERT INTO  tbl_Report_SortBy (fPK, fSortIndex, fLabelText, fSQLOrder, rReport) " _
                                       & "VALUES ('34000000000000000055',1,'Date','fStartDate, fStartTime, fZoneNumber ','30000000000000000017')	")
                    activeConn.Execute("INSERT INTO  tbl_Report_SortBy (fPK, fSortIndex, fLabelText, fSQLOrder, rReport) " _
                                       & "VALUES ('34000000000000000056',2,'Zone #','fZoneNumber, fStartDate, fStartTime ','30000000000000000017')	")

                    activeConn.Execute("INSERT INTO  tbl_Report_SortBy (fPK, fSortIndex, fLabelText, fSQLOrder, rReport) " _
                                       & "VALUES ('34000000000000000057',3,'User','LinkedUser.fFullName , fStartDate, fStartTime','30000000000000000017')	")
                    DBversionNumber = "2.7b"
                End If
                If DBversionNumber = "2.7b" Then
                    activeConn.Execute("ALTER TABLE tbl_Zone ADD rRelatedZone varchar(20)")
                    activeConn.Execute("CREATE TABLE rel_Zone_NetBilling (rCombinedZone varchar(20), " _
                                       & "rLightsOnlyZone varchar(20))")
                    activeConn.Execute("ALTER TABLE tbl_Configuration ADD fUseNetBilling BIT")
                    DBversionNumber = "2.7c"
                End If
                If DBversionNumber = "2.7c" Then
                    ' Report 18 uses no date filters, so its start and end date fields are Null.
                    ' It is an administrator report only.
                    activeConn.Execute("INSERT INTO  tbl_Reports (fPK, fName, fValue," _
                                       & "fEnabled, fUseDateFilters, fStartDateField," _
                                       & "fEndDateField, fTenantReport,fAdministratorReport, fSupervisorTenantOnly) VALUES " _
                                       & "('30000000000000000018','User Profiles','UserProfiles',1,0,NULL,NULL,0,1,0)")

                    ' Its select list holds fFullName (0), fEmail (1), fPhoneNumber (2) and fName
                    ' (3), the tenant name from the join.
                    activeConn.Execute("INSERT INTO  tbl_Report_SQL (fPK, rReport, fIndex, fSQL, fType) " _
                                       & "VALUES ('35000000000000000090','30000000000000000018',1,' fFullName, fEmail, fPhoneNumber, fName',1)	")
                    activeConn.Execute("INSERT INTO  tbl_Report_SQL (fPK, rReport, fIndex, fSQL, fType) " _
                                     & "VALUES ('35000000000000000091','30000000000000000018',1,' " _
                                     & "tbl_User INNER JOIN tbl_Tenant ON tbl_User.rTenant = tbl_Tenant.fPK ',2)	")
                    ' The condition shows only users and tenants that are not marked deleted.
                    activeConn.Execute("INSERT INTO  tbl_Report_SQL (fPK, rReport, fIndex, fSQL, fType) " _
                                     & "VALUES ('35000000000000000092','30000000000000000018',1,' " _
                                     & "tbl_User.fDeleted = 0 AND tbl_Tenant.fDeleted = 0 ',3)	")


                    ' The column positions follow the select list: User 0, Tenant 3, Email 1,
                    ' Phone# 2.
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                             & " fItemSelect, fItemSelect2, fSeparator) " _
                                            & "VALUES ('31000000000000000100','30000000000000000018',1,'User',0,NULL,NULL)	")
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                             & " fItemSelect, fItemSelect2, fSeparator) " _
                                            & "VALUES ('31000000000000000101','30000000000000000018',2,'Tenant',3,NULL,NULL)	")
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                             & " fItemSelect, fItemSelect2, fSeparator) " _
                                            & "VALUES ('31000000000000000102','30000000000000000018',3,'Email',1,NULL,NULL)")
                    activeConn.Execute("INSERT INTO  tbl_Report_Columns (fPK, rReport, fColNumber, fColName," _
                                             & " fItemSelect, fItemSelect2, fSeparator) " _
                                            & "VALUES ('31000000000000000104','30000000000000000018',4,'Phone#',2,NULL,NULL)	")

                    ' The three sort orders each add two columns as tie-breakers after the main
                    ' one.
                    activeConn.Execute("INSERT INTO  tbl_Report_SortBy (fPK, fSortIndex, fLabelText, fSQLOrder, rReport) " _
                                       & "VALUES ('34000000000000000065',1,'User','fFullName, fName, fEmail ','30000000000000000018')	")
                    activeConn.Execute("INSERT INTO  tbl_Report_SortBy (fPK, fSortIndex, fLabelText, fSQLOrder, rReport) " _
                                       & "VALUES ('34000000000000000066',2,'Tenant','fName, fFullName, fEmail','30000000000000000018')	")
                    activeConn.Execute("INSERT INTO  tbl_Report_SortBy (fPK, fSortIndex, fLabelText, fSQLOrder, rReport) " _
                                       & "VALUES ('34000000000000000067',3,'Email','fEmail, fFullName, fName','30000000000000000018')	")
                    DBversionNumber = "2.7d"
                End If
                If DBversionNumber = "2.7d" Then
                    ' Adds a tracking code column to executed overrides, with no default.
                    activeConn.Execute("ALTER TABLE tbl_Executed_Overrides ADD fTrackingCode varchar(255)")
                    DBversionNumber = "2.7e"
                End If
                If DBversionNumber = "2.7e" Then
                    activeConn.Execute("ALTER TABLE tbl_Schedule_Segments ALTER COLUMN fStartMinute INTEGER DEFAULT 0") ' this wasn't executed for some databases
                    ' Existing tenants get a flat rate of 0.0 from the UPDATE, because the DEFAULT
                    ' applies only to rows added later.
                    activeConn.Execute("ALTER TABLE tbl_Tenant ADD fFlatRateBilling DOUBLE DEFAULT 0.0")
                    activeConn.Execute("UPDATE tbl_Tenant SET fFlatRateBilling = 0.0")
                    DBversionNumber = "2.7f"
                End If
                If DBversionNumber = "2.7f" Then
                    ' The matter number display starts off for existing configurations.
                    activeConn.Execute("ALTER TABLE tbl_Configuration ADD fShowMatterNumber BIT")
                    activeConn.Execute("UPDATE tbl_Configuration SET fShowMatterNumber = " & vbFalse)
                    ' Relabels columns 2 and 3 of an existing report, found by its report key and
                    ' column number.
                    activeConn.Execute("UPDATE tbl_Report_Columns SET fColName = 'Zone' " _
                                       & "WHERE rReport = '30000000000000000002' AND fColNumber = 2")
                    activeConn.Execute("UPDATE tbl_Report_Columns SET fColName = '#' " _
                                       & "WHERE rReport = '30000000000000000002' AND fColNumber = 3")
                    DBversionNumber = "2.7g"
                End If
                If DBversionNumber = "2.7g" Then
                    ' Two separate ALTER statements add the BACnet flag and the device code
                    ' column.
                    activeConn.Execute("ALTER TABLE tbl_Zone ADD fBACnet BIT")
                    activeConn.Execute("ALTER TABLE tbl_Zone ADD fBACnetDeviceCode Integer")
                    DBversionNumber = "2.7h"
                End If
                If DBversionNumber = "2.7h" Then
                    ' Creates the device type list and seeds it with five rows with codes 1 to 5.
                    ' The zone device code added in the previous step can refer to these codes.
                    activeConn.Execute("CREATE TABLE tbl_BACnetDevices (fPK varchar(20), fCode INTEGER, fName varchar(60))")
                    activeConn.Execute("INSERT INTO  tbl_BACnetDevices (fPK, fCode, fName) " _
                                       & "VALUES ('68000000000000000001',1,'DorroTo ASIC/1')")
                    activeConn.Execute("INSERT INTO  tbl_BACnetDevices (fPK, fCode, fName) " _
                                       & "VALUES ('68000000000000000002',2,'DorroTo ASIC/2')")
                    activeConn.Execute("INSERT INTO  tbl_BACnetDevices (fPK, fCode, fName) " _
                                       & "VALUES ('68000000000000000003',3,'DorroTo ASIC/3')")
                    activeConn.Execute("INSERT INTO  tbl_BACnetDevices (fPK, fCode, fName) " _
                                       & "VALUES ('68000000000000000004',4,'JCI FX-PCV')")
                    activeConn.Execute("INSERT INTO  tbl_BACnetDevices (fPK, fCode, fName) " _
                                       & "VALUES ('68000000000000000005',5,'SimplyVAV 8-x')")

                    DBversionNumber = "2.7i"
                End If
                If DBversionNumber = "2.7i" Then
                    ' Two ALTER statements add a deactivation time and a retry counter to executed
                    ' overrides.
                    activeConn.Execute("ALTER TABLE tbl_Executed_Overrides ADD fDeactivatedTime DATETIME")
                    activeConn.Execute("ALTER TABLE tbl_Executed_Overrides ADD fDeactivateTryCount INTEGER")
                    DBversionNumber = "2.7j"
                End If
                If DBversionNumber = "2.7j" Then
                    ' Creates the mail server settings table with separate POP and SMTP servers,
                    ' ports and SSL flags.
                    activeConn.Execute("CREATE TABLE tbl_EmailCredentials (fPK varchar(20), fUserName varchar(100), " _
                                       & "fUserPassword varchar(255), fPopServer varchar(100), " _
                                       & " fPopPort INTEGER, fSMTPServer varchar(100), fSMTPPort INTEGER, " _
                                       & " fPopSSL BIT, fSMTPSSL BIT, fSpanTLM BIT)")
                    DBversionNumber = "2.7k"
                End If
                If DBversionNumber = "2.7k" Then
                    ' Creates the password reset table; the next statement indexes it by fSeconds.
                    activeConn.Execute("CREATE TABLE tbl_PasswordReset (fSeconds INTEGER, fLogin VARCHAR(40), fUsed BIT)")
                    activeConn.Execute("CREATE INDEX numericOrder ON tbl_PasswordReset (fSeconds)")
                    DBversionNumber = "2.8"
                End If
                If DBversionNumber = "2.8" Then
                    ' In this step, every stored password is replaced with the value returned by
                    ' zd_licensing.encryptPassword.
                    Dim zd_licensing As New IxvoLor_Licensing
                    Dim userRecs As Recordset = Nothing
                    ' The UPDATE statements are gathered first and run only after userRecs is
                    ' closed, so tbl_User is not changed while the recordset is still reading it.
                    Dim updateSQL() As String = Nothing
                    Dim updateCtr As Integer = 0
                    Try

                        ' An empty user table leaves updateCtr at 0, and no UPDATE runs.
                        userRecs = activeConn.Execute("SELECT fPK, fPassword FROM tbl_User")
                        If userRecs.EOF Then
                            'do nothing
                        Else
                            userRecs.MoveFirst()
                            Dim newPassword As String = ""
                            While True
                                ' A user with no password keeps it Null.
                                If Not IsDBNull(userRecs.Fields("fPassword").Value) Then
                                    newPassword = SQL_Encode(zd_licensing.encryptPassword(userRecs.Fields("fPassword").Value))
                                    ' The array grows by one slot per user with a password. For
                                    ' three such users it ends with indexes 0 to 2, and updateCtr
                                    ' is 3.
                                    ReDim Preserve updateSQL(updateCtr)
                                    ' Single quotes in the key are doubled before it goes into the
                                    ' SQL text, so a key containing a quote still matches its row.
                                    updateSQL(updateCtr) = "UPDATE tbl_User SET fPassword = '" & newPassword & "' WHERE fPK = '" & Replace(userRecs.Fields("fPK").Value & "", "'", "''") & "' "
                                    updateCtr = updateCtr + 1
                                End If
                                userRecs.MoveNext()
                                If userRecs.EOF Then Exit While
                            End While
                        End If
                    Catch exp As Exception
                        ' A failure ends the upgrade at 2.8, so no password is left unencrypted
                        ' behind a later version stamp.
                        Throw
                    Finally
                        ' The recordset is closed on both success and failure. The check skips the
                        ' Close when the SELECT itself failed.
                        If userRecs IsNot Nothing Then
                            userRecs.Close()
                        End If
                    End Try
                    If updateCtr > 0 Then
                        For i As Integer = 0 To updateCtr - 1
                            ' The statements run in the order the rows were read, one UPDATE per
                            ' user. A failure partway through goes to the outer Catch with the
                            ' version still at 2.8.
                            activeConn.Execute(updateSQL(i))
                        Next

                    End If
                    DBversionNumber = "2.8a"
                End If
                If DBversionNumber = "2.8a" Then
                    ' Adds a local address column to the configuration.
                    activeConn.Execute("ALTER TABLE tbl_Configuration ADD fLocalURL varchar(100)")
                    DBversionNumber = "2.8b"
                End If
                If DBversionNumber = "2.8b" Then
                    ' Turns off three reports, including reports 16 and 17 added earlier in this
                    ' chain. Their definitions stay in the tables.
                    activeConn.Execute("UPDATE tbl_Reports SET fEnabled = 0 WHERE fPK IN ('30000000000000000017','30000000000000000016','30000000000000000006')")
                    DBversionNumber = "2.8c"
                End If
                If DBversionNumber = "2.8c" Then
                    ' Creates the notification queue table; the SQL text spans several source
                    ' lines as one string literal.
                    activeConn.Execute("CREATE TABLE tbl_Notifications (fPK varchar(20), fEmail varchar(255), fUser varchar(50),
                                    fStartTime DATETIME, fEndTime DATETIME, fZone varchar(255), fAction varchar(50),
                                    fType INTEGER, fZoneNumber INTEGER, fSent BIT)")
                    DBversionNumber = "2.8d"
                End If
                If DBversionNumber = "2.8d" Then
                    activeConn.Execute("ALTER TABLE tbl_User ADD fEmailNotifications BIT")
                    ' False is concatenated as the text False, which Jet reads as its Boolean
                    ' literal, so every existing user has notifications off.
                    activeConn.Execute("UPDATE tbl_User SET fEmailNotifications = " & False)
                    DBversionNumber = "2.8e"
                End If
                If DBversionNumber = "2.8e" Then
                    'this update moves the operaional overrides back to a single table: tbl_Executed_Overrides.
                    ' The executed_overrides table had everything 
                    ' that I needed - it did not need additional override types fields that existed in the  _Executed_ tables
                    ' The new release needed new fiels to handle the calendar feature - so Executed_overrides was updated so 
                    ' the calendar feature can be added to configurator.
                    activeConn.Execute("INSERT INTO tbl_Executed_Overrides SELECT * FROM tbl_Executed_Overrides_OLD" _
                         & " WHERE fStartDate > #12/31/2015#")
                    ' Jet adds a date and a time-of-day value into one timestamp. A start date at
                    ' midnight plus a start time of 14:30 gives that date at 14:30.
                    activeConn.Execute("UPDATE tbl_Executed_Overrides SET [eventstart] = [fStartDate] + [fStartTime], " _
                                       & "[eventend] = [fEndDate] + [fEndTime] ")
                    ' This step depends on tbl_Executed_Overrides already having eventstart,
                    ' eventend, name and zone columns, and on tbl_Executed_Overrides_OLD matching
                    ' its column layout; this method creates none of these. The INSERT above
                    ' copies only overrides whose start date is later than the fixed date in its
                    ' condition.
                    activeConn.Execute("UPDATE tbl_Executed_Overrides AS TEO INNER JOIN " _
                                       & " (SELECT tbl_Zone.fZoneNumber & ' - ' & tbl_Zone.fName AS myresult, tbl_Zone.fZoneNumber as ZoneNum, fPK FROM tbl_Zone) " _
                                       & " AS SUBa ON SUBa.fPK = TEO.rZone " _
                                       & "SET  TEO.[name] = [SUBa].[myresult], TEO.[zone] = [SUBa].[ZoneNum] ")
                    ' The label set here is the one the checks above and below compare against to
                    ' report success.
                    DBversionNumber = "2.8f"
                End If
                ' update the database version
                activeConn.Execute("UPDATE tbl_Configuration SET fDatabaseVersion = '2.8f'")
                ' Reached only after the final stamp succeeded. From here the Catch and Finally
                ' treat the upgrade as complete.
                upgradeComplete = True
            Catch exc As Exception
                ' The label of the step that failed is stored, because the variable advances only
                ' after a step's statements succeed. For example, a failure inside the 2.7e block
                ' stores 2.7e, and the next open runs that whole block again, including statements
                ' that already took effect. The exception is not rethrown, so loading continues.
                If Not upgradeComplete Then activeConn.Execute("UPDATE tbl_Configuration SET fDatabaseVersion = '" & Replace(DBversionNumber, "'", "''") & "'")
            Finally
                ' This runs after both a failure and a normal finish, but acts only when the final
                ' stamp was never reached.
                If Not upgradeComplete Then
                    ' The copy goes to a fixed file name relative to the current working
                    ' directory, replacing any earlier copy there.
                    File.Copy(ASI_DB_File, "IxvoLor_partial_upgrade.mdb", True)
                    ' The message names the version stored by the Catch, so the user knows where
                    ' the next attempt will start.
                    If DBversionNumber <> "" Then
                        MsgBox("Upgrade was only partly successful. Database is currently at version : " & DBversionNumber & vbCrLf & vbCrLf _
                               & " If the error persists go back to using the most recent backups of the database and application(s), and contact DorroTo for assistance")
                    End If
                End If
            End Try
        End If

        ' Only the exact label 2.8f counts as success; a partial upgrade or a newer version
        ' returns "Problem".
        If DBversionNumber = "2.8f" Then
            retString = "OK"
        Else
            retString = "Problem"
        End If

        ' These Init calls run even after a partial upgrade, so they see the schema at whatever
        ' version was reached.
        InitScheduleData()
        InitUserData()
        InitTenantData()
        InitZoneData()
        InitRateData()

        ' The holiday frames are enabled only after a database is open.
        frameDeleteHoliday.Enabled = True
        frameAddHoliday.Enabled = True
        tabsMain.SelectedIndex = 0
        ' The open button is turned off so this method cannot be run a second time on the already
        ' open connection.
        cmdOpenDB.Enabled = False
        ' ReactToEvents is set only after the Init calls have loaded the data.
        ReactToEvents = True
        ' The database selection tabs are hidden and the main tabs shown in their place.
        tabsDB.Visible = False
        tabsMain.Visible = True
        ' The size comes from the primary screen, wherever the form currently is.
        Dim screenWidth As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Size.Width
        Dim screenHeight As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Size.Height
        Me.Top = 20
        Me.Left = 10

        ' The form is resized through DefInstance. On a 1920 by 1080 screen it becomes 1728 by
        ' 918, placed 10 pixels from the left and 20 from the top.
        DefInstance.Size = New System.Drawing.Size(CInt(0.9 * screenWidth), CInt(0.85 * screenHeight))

        ' The first tab is selected again after the resize, as it already was before the data was
        ' loaded.
        tabsMain.SelectedIndex = 0

        ' The tenant list is read last, after the form has its final size and visibility.
        ReadTenants_FromDB()
        ' The cursor is reset only on this path. The two jumps to exitSub pass over this line.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

' Reached by a jump only when no database was chosen or when the user declined the second upgrade
' question; on those paths retString still holds "Prelim".
exitSub:

        ' The caller gets one of the three result strings; activeConn stays open after a normal
        ' return.
        Return retString

    End Function

End Class
