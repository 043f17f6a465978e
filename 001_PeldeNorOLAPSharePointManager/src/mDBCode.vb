''' <summary>
''' Holds the one shared OLE DB connection and the helpers that build the Access export table and
''' fill it.
''' </summary>
Module mDBCode

#Region "Public Variables & Declarations"


    'DB Handling
    Public adcConnection As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Checked once per item in subFillDataToDB. Setting it True stops rows from being added, but
    ''' the rows added so far are still written by the single update after the loop.
    ''' </summary>
    Public blnCancelProcessing As Boolean
    ''' <summary>
    ''' GetDBType maps SharePoint field types onto these kinds, and GetFieldDataTypeACCESS turns
    ''' them into Access column types.
    ''' </summary>
    Public Enum DBDataType
        eText
        eMemo
        eDate
        eLong
        eDouble
        eBoolean
        eCurrency
        eUser
        eLookup
    End Enum

    ''' <summary>
    ''' OnRowUpdated resets this to 0 for every updated row, so after a batch it holds the counter
    ''' of the last row only when that row was an insert.
    ''' </summary>
    Public newReportedID As Integer = 0

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Every period is removed, so "Due.Date" becomes "DueDate". Two names that differ only by
    ''' periods end up as the same column name.
    ''' </summary>
    Public Function GetSQLFriendlyField(ByVal strField As String) As String

        'Purpose:   Updates control to be SQL Statement Friendly without periods

        GetSQLFriendlyField = Replace(strField, ".", "")

    End Function 'Get SQL Friendly Field - Ticket Database 2, Purpose: Updates control to be SQL Statement Friendly without periods


    ''' <summary>
    ''' Any type without its own case falls to eText. This function never returns eLong or eMemo.
    ''' </summary>
    Public Function GetDBType(ByVal SharePointDataType As Microsoft.SharePoint.Client.FieldType) As DBDataType
        'Purpose:   This function returns the DB Data Type for the sharepoint data type

        Select Case SharePointDataType

            Case Microsoft.SharePoint.Client.FieldType.Text, Microsoft.SharePoint.Client.FieldType.Note, Microsoft.SharePoint.Client.FieldType.MultiChoice, Microsoft.SharePoint.Client.FieldType.GridChoice
                GetDBType = DBDataType.eText
            Case Microsoft.SharePoint.Client.FieldType.DateTime
                GetDBType = DBDataType.eDate
            Case Microsoft.SharePoint.Client.FieldType.Boolean, Microsoft.SharePoint.Client.FieldType.Attachments, Microsoft.SharePoint.Client.FieldType.Recurrence
                GetDBType = DBDataType.eBoolean
            Case Microsoft.SharePoint.Client.FieldType.Number, Microsoft.SharePoint.Client.FieldType.MaxItems, Microsoft.SharePoint.Client.FieldType.Integer, Microsoft.SharePoint.Client.FieldType.Counter, Microsoft.SharePoint.Client.FieldType.ModStat
                ' Integer and Counter also map to DOUBLE, so fractional values keep their
                ' decimals.
                GetDBType = DBDataType.eDouble 'changed to eDouble as eLong was not working with numbers (as the  floats were truncated)
            Case Microsoft.SharePoint.Client.FieldType.Choice, Microsoft.SharePoint.Client.FieldType.URL, Microsoft.SharePoint.Client.FieldType.Threading
                GetDBType = DBDataType.eText
            Case Microsoft.SharePoint.Client.FieldType.Currency
                GetDBType = DBDataType.eCurrency
            Case Microsoft.SharePoint.Client.FieldType.User
                GetDBType = DBDataType.eUser
            Case Microsoft.SharePoint.Client.FieldType.Lookup
                GetDBType = DBDataType.eLookup
            Case Else
                GetDBType = DBDataType.eText

        End Select

    End Function 'DB Data Type - Import Module, Purpose: This function returns the DB Data Type for the the sharepoint data type

    ''' <summary>
    ''' Writes every row of dbTable through da; an error that Update raised is reported and gives False. An
    ''' empty table returns True and leaves da untouched. Past that check, da is disposed on every
    ''' path. When the last row was an insert, strID receives its counter.
    ''' </summary>
    Public Function fncUpdateDataInDBTable( _
ByRef dbTable As DataTable, ByRef da As OleDb.OleDbDataAdapter, Optional ByRef strID As Integer = 0) As Boolean

        On Error GoTo L1

        fncUpdateDataInDBTable = True

        If dbTable.Rows.Count = 0 Then Exit Function

        ' The builder generates the insert and update commands from the adapter's select. The
        ' brackets let column names with spaces or reserved words through.
        Dim cb As New OleDb.OleDbCommandBuilder(da)

        cb.QuotePrefix = "["
        cb.QuoteSuffix = "]"

        AddHandler da.RowUpdated, AddressOf OnRowUpdated

        ' From here on, an error no longer jumps to L1. A failed Update is detected through
        ' Err.Number instead.
        On Error Resume Next

        da.Update(dbTable)

        If Err.Number <> 0 Then
            fncUpdateDataInDBTable = False
            Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "DB.fncUpdateDataInDBTable")
        Else
            Err.Clear()
        End If

        da.Dispose()

        ' Zero means no counter was reported, so strID keeps the value passed in.
        If newReportedID <> 0 Then
            strID = newReportedID
        End If

        Exit Function

L1:

        da.Dispose()

        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "DB.fncUpdateDataInDBTable")


    End Function 'Update RS - Data Modification, Purpose: This function updates the datasource for the table

    Private Sub OnRowUpdated(ByVal sender As Object, ByVal args As OleDb.OleDbRowUpdatedEventArgs)

        ' Command object for executing the query "SELECT @@IDENTITY". Note that we
        ' use the Connection created by the DataAdapter.
        Dim cmd As New OleDb.OleDbCommand("SELECT @@IDENTITY", args.Command.Connection)

        newReportedID = 0

        ' Only inserts produce a new counter. Any other statement leaves newReportedID at 0.
        If args.StatementType = StatementType.Insert Then
            ' Get the counter value
            newReportedID = CType(cmd.ExecuteScalar(), Integer)

        End If


    End Sub


    ''' <summary>
    ''' Recreates the Access file, adds one row per non-null item, and writes them all in one
    ''' adapter update. In statistics mode it then starts the viewer.
    ''' </summary>
    Public Function subFillDataToDB( _
               ByRef dicTickets As Generic.Dictionary(Of String, cData), _
               objSelectedFields As cSharePointFields, _
               ByRef pb As ZenneRix.ProgBarPlus, _
               ByRef lblProgressMain As Windows.Forms.Label, _
               ByVal blnStatisticsMode As Boolean) As Boolean

        'Purpose:   This function executes the SQLs and loads the recordset to fill the
        '           Access database with all the items

        Dim dbTable As System.Data.DataTable = Nothing

        Dim objData As cData
        Dim dataRecords As Integer

        Dim blnResult As Boolean = True

        Dim da As OleDb.OleDbDataAdapter = Nothing
        Dim drCurrent As DataRow = Nothing

        ' An error in any step below jumps to L0, which reports it through the global handler.
        On Error GoTo L0

        '1) Create database according to the selected fields
        Call fncCreateDatabase(strFullAccessFilePath, objSelectedFields)

        ' With no items the file is still recreated, but no row is added. dataRecords then stays
        ' 0, so statistics mode shows the no-items message.
        If dicTickets.Count > 0 Then

            ' Selecting every column gives the command builder an insert that matches the table
            ' just created.
            dbTable = fncReturnDBRecordset("Select * from tblTable", da)

            If dbTable IsNot Nothing Then


                ' DoEvents keeps the form responsive and lets a cancel click set
                ' blnCancelProcessing during the loop.
                Windows.Forms.Application.DoEvents()

                pb.Value = 0
                ' One step per dictionary entry. Null entries and a cancel leave the bar short of
                ' Max.
                pb.Max = dicTickets.Count
                pb.Min = 0
                pb.Visible = True

                lblProgressMain.Text = "Generating table and database file..."

                For Each objData In dicTickets.Values

                    Windows.Forms.Application.DoEvents()

                    If blnCancelProcessing = True Then
                        Exit For
                    End If

                    If objData IsNot Nothing Then

                        With dbTable

                            ' The row is added to the table first and then filled by ToRS. Its
                            ' Added state makes the later update insert it.
                            drCurrent = dbTable.Rows.Add
                            objData.ToRS(drCurrent, objSelectedFields)
                            dataRecords = dataRecords + 1
                            pb.Value = dataRecords

                        End With


                    End If

                Next

                ' Nothing reaches the file until the loop has finished.
                blnResult = fncUpdateDataInDBTable(dbTable, da)

                ' Releases the rows held in memory once they have been sent.
                dbTable.Clear()

            End If

            ' The shared connection is closed before the viewer is started on the same file.
            Call subCloseConnection()

        End If

        If blnStatisticsMode = True Then

            ' dataRecords counts rows actually added, not dicTickets.Count.
            If dataRecords > 0 Then

                Dim strEXEFileName As String = ""

                ' The viewer executable is chosen to match Bit64App.
                If Bit64App = True Then
                    strEXEFileName = "PeldeNorSharePointOLAPStatistics64"
                Else
                    strEXEFileName = "PeldeNorSharePointOLAPStatistics"
                End If

                ' The argument is the encoded registry path and the encoded Access file path, each
                ' followed by "|".
                Call subExecute(strEXEFileName, EncodeParameterFriendly(modGlobal.EncodeFolderPath(strFullRegistryPath)) & "|" & EncodeParameterFriendly(strFullAccessFilePath) & "|")

            Else
                MsgBox("This particular SharePoint list has no items!", MsgBoxStyle.Critical, "PeldeNor OLAP for SharePoint")

            End If

        End If

        dbTable = Nothing

        objData = Nothing

        Return blnResult
L0:

        blnResult = False

        ' The shared connection is closed, so the file is not kept locked for the next export.
        Call subCloseConnection()

        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "DBHelper.FillData")



    End Function 'Create Temporary Data Files 1 - Import Module, Purpose: This function executes the SQLs and loads the recordset to fill the
    'Access database with all the items

    Public Function fncReturnDBRecordset(ByVal strSource As String, Optional ByRef da As System.Data.OleDb.OleDbDataAdapter = Nothing) As DataTable

        'Purpose:   This function executes the SQLs and loads the recordset to (strSource) transaction
        'Calls:     DB.Initialize

        On Error GoTo L0

        ' Nothing comes back when no connection could be opened, and that includes the case where
        ' the Access file does not exist.
        Call subSetupConnection()

        If adcConnection Is Nothing Then

            Return Nothing

        End If

        If adcConnection.ConnectionString = "" Then

            Exit Function

        End If


        Dim da2 As New System.Data.OleDb.OleDbDataAdapter(strSource, adcConnection)

        Dim dt As New DataTable

        da2.Fill(dt)

        ' Hands back the adapter that filled the table, so fncUpdateDataInDBTable can write rows
        ' through the same select.
        da = da2

        Return dt

L0:
        ' On error, Nothing is returned, and the failing query is added to the reported message.
        fncReturnDBRecordset = Nothing

        Call subGlobalErrorHandler(Err.Description & vbCrLf & "Source Query = " & strSource, Err.Number, Erl(), "DB.GetRecordset")


    End Function 'Execute SQL - Ticket Database, Purpose: This function executes the SQLs and loads the recordset to

    ''' <summary>
    ''' Closes any open adcConnection and opens it anew from fncGetConnection. When the connection string is empty,
    ''' adcConnection is left Nothing.
    ''' </summary>
    Public Sub subSetupConnection()

        'Purpose:   This function initializes the database connection
        'Called By: DB.GetRecordset
        'Calls:     DB.GetCONN

        On Error GoTo L1

        Dim strConnection As String = ""

        ' A connection still open from an earlier call is closed, and a new one is opened on the
        ' current file.
        Call subCloseConnection()

        strConnection = fncGetConnection()


' Retry target for the open below.
L0: 'Added for error during file write

        'If there is a permission denied error try again once
        'The operating system can sometimes take a couple of seconds to release
        'The file to the application even though it has closed it
        Dim intNOR As Integer

        ' Because this Dim has no initializer, intNOR is not reset when control jumps back to L0,
        ' so the retry happens at most once.
        If strConnection <> "" Then

            adcConnection = New System.Data.OleDb.OleDbConnection

            With adcConnection
                .ConnectionString = strConnection
                .Open()
            End With

        Else

            adcConnection = Nothing

        End If

        Exit Sub
L1:

        ' Only these two error numbers are retried, and only on the first failure.
        If (Err.Number = -2147467259 Or Err.Number = -2147418113) And intNOR = 0 Then
            intNOR = intNOR + 1
            Err.Clear()
            GoTo L0
        End If

        ' Any other failure, or a second one, leaves adcConnection Nothing, so callers see no
        ' connection.
        adcConnection = Nothing

        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "DB.Initialize")

    End Sub 'Open DB Connection - Ticket Database, Purpose: This function initializes the database connection

    ''' <summary>
    ''' Does nothing when no connection is open. Errors raised by Close are cleared.
    ''' </summary>
    Public Sub subCloseConnection()

        'Purpose:   This procedure closes the database connection
        'Calls:     (None)


        On Error Resume Next

        If Not adcConnection Is Nothing Then

            adcConnection.Close()
            adcConnection = Nothing

        End If

        Err.Clear()

    End Sub 'Close DB Connection - Ticket Database, Purpose: This procedure closes the database connection

    ''' <summary>
    ''' Returns the ACE 12.0 connection string only when strFullAccessFilePath exists, and ""
    ''' otherwise.
    ''' </summary>
    Public Function fncGetConnection() As String

        'Purpose:   This function creates the database connection string
        'Calls:     (None)


        On Error GoTo L0

        fncGetConnection = ""

        'connect to required database

        If My.Computer.FileSystem.FileExists(strFullAccessFilePath) Then

            fncGetConnection = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & strFullAccessFilePath
            Exit Function
        Else
            fncGetConnection = ""
            Exit Function

        End If

        Exit Function
L0:

        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "DB.GetCONN")


    End Function 'Create Database Connection String - Ticket Database, Purpose: This function creates the database connection string

    ''' <summary>
    ''' Late-bound creation by class name. Any failure is swallowed and Nothing is returned.
    ''' </summary>
    Public Function fncCreateObject(ByVal strClass As String) As Object
        On Error Resume Next

        Dim objReturn As Object

        objReturn = CreateObject(strClass)

        Err.Clear()

        If Not (objReturn Is Nothing) Then
            fncCreateObject = objReturn
        Else
            fncCreateObject = Nothing
        End If

        Err.Clear()

    End Function

    ''' <summary>
    ''' Writes the embedded OSS resource over strPath and returns False on any error.
    ''' fncCreateDatabase uses the result to choose between ALTER and CREATE.
    ''' </summary>
    Public Function ExtractFileFromResDBEO(ByVal strPath As String) As Boolean

        On Error GoTo L0

        'Extract the OSS database from resources to location specified by strPath
        IO.File.WriteAllBytes(strPath, My.Resources.OSS)

        Return True

L0:
        Return False
    End Function


    ''' <summary>
    ''' Values without a case, including eUser and eLookup, become MEMO.
    ''' </summary>
    Public Function GetFieldDataTypeACCESS(ByVal intAccessDataType As DBDataType) As String

        'Purpose:   This function returns the SQL Field specified for the DB Data Type passed

        On Error Resume Next

        GetFieldDataTypeACCESS = ""

        Select Case intAccessDataType

            Case DBDataType.eDate
                GetFieldDataTypeACCESS = "DATETIME"
            Case DBDataType.eLong
                GetFieldDataTypeACCESS = "INTEGER"
            Case DBDataType.eText
                ' TEXT columns hold at most 255 characters.
                GetFieldDataTypeACCESS = "TEXT (255)"
            Case DBDataType.eMemo
                GetFieldDataTypeACCESS = "MEMO"
            Case DBDataType.eBoolean
                GetFieldDataTypeACCESS = "YESNO"
            Case DBDataType.eCurrency
                GetFieldDataTypeACCESS = "CURRENCY"
            Case DBDataType.eDouble
                GetFieldDataTypeACCESS = "DOUBLE"
            Case Else
                GetFieldDataTypeACCESS = "MEMO"

        End Select

        Exit Function

    End Function 'Return Database Field Type - Import Module, Purpose: This function returns the SQL Field specified for the DB Data Type passed

#End Region

    ''' <summary>
    ''' A field "Due.Date" of type DateTime gives "[DueDate] DATETIME".
    ''' </summary>
    Private Function getSQLFieldUnFormatted(ByVal objSelectedField As cSharePointField) As String

        '' Return the field definition for the selected field

        Return "[" & GetSQLFriendlyField(objSelectedField.Name) & "] " & GetFieldDataTypeACCESS(GetDBType(objSelectedField.FieldType))


    End Function

    ''' <summary>
    ''' The existence check and delete use strPath, but extraction and the connection use
    ''' strFullAccessFilePath. subFillDataToDB passes that same path for both.
    ''' </summary>
    Public Function fncCreateDatabase(ByVal strPath As String, objSelectedFields As cSharePointFields) As Boolean

        'Purpose:   This function creates the Access database for the items being exported
        'Calls:     DB.ExtractFileFromResDBEO
        '           Database.GetFieldDataTypeACCESS

        Dim strSQL As String = ""
        Dim strProvider As String = ""
        Dim lst As New List(Of String)
        Dim strFieldsSQL As String = ""

        On Error GoTo L1

        If My.Computer.FileSystem.FileExists(strPath) Then

            'On the resolve error clear error
            On Error Resume Next

            'Delete current database so it is overwritten when recreated
            My.Computer.FileSystem.DeleteFile(strPath, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)

            If Err.Number <> 0 Then
                ' Deletion fails, for example, while the file is open in Access. The user is told,
                ' and subEnd is called.
                MsgBox("Please make sure you are not opening the OSS.mdb database in MS Access!" & vbCrLf & "Close the database and try again!")
                Err.Clear()
                subEnd()

            End If


        End If

        ' The ALTER branch relies on the extracted file already containing tblTable. The CREATE
        ' branch adds an ItemID counter key, which is the counter OnRowUpdated reads back.
        If ExtractFileFromResDBEO(strFullAccessFilePath) = False Then

            strSQL = "CREATE TABLE [tblTable] (" & vbCrLf
            strSQL = strSQL & "[ItemID] Counter PRIMARY KEY ," & vbCrLf

        Else
            strSQL = "ALTER TABLE [tblTable] ADD " & vbCrLf

        End If

        strProvider = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & strFullAccessFilePath

        If objSelectedFields.dicList.Count > 0 Then

            For Each objField As cSharePointField In objSelectedFields.dicList.Values

                If objField IsNot Nothing Then

                    ' Fields with a non-empty Formula get no column.
                    If objField.Formula = "" Then
                        lst.Add(getSQLFieldUnFormatted(objField))
                    End If

                End If
            Next

        End If


        If lst.Count > 0 Then

            strFieldsSQL = GetSQLFieldsFromList(lst)

        End If

        ' With two fields, the ALTER branch gives "ALTER TABLE [tblTable] ADD " plus "[Title] TEXT
        ' (255), [Due] DATETIME", so all columns go in one statement.
        strSQL = strSQL & strFieldsSQL

        If strProvider <> "" And strSQL <> "" Then

            fncCreateDatabase = ExecuteCreateSQLs(strSQL, strProvider)

        End If


        Exit Function
L1:

        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "DB.CreateDB")

    End Function 'Create Database - Ticket Database, Purpose: This function creates the Access database for the items being exported

    ''' <summary>
    ''' The list {"A", "B", "C"} gives "A, B, C", and an empty list gives "".
    ''' </summary>
    Public Function GetSQLFieldsFromList(ByVal varRows As List(Of String)) As String

        'Purpose:   Joins the fields into a comma separated list
        'Called By: DB.CreateDB
        'Calls:     (None)

        On Error GoTo L0

        Dim strSQL As String = ""

        If varRows.Count > 0 Then

            For Each sString As String In varRows

                If strSQL = "" Then
                    strSQL = strSQL & sString
                Else
                    strSQL = strSQL & ", " & sString
                End If

            Next

        End If

        Return strSQL

L0:

        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "Export.GetSQLFieldsFromList")

    End Function 'Get SQL Fields Formed Row From List - Export, Purpose: Joins the fields into a comma separated list

    ''' <summary>
    ''' Statements are separated by the literal uppercase text SPLIT, and any occurrence of it, even
    ''' inside a column name, ends a statement. Non-blank parts run in order on one connection.
    ''' Returns True only if at least one part ran.
    ''' </summary>
    Private Function ExecuteCreateSQLs(ByVal strSQL As String, ByVal strConn As String) As Boolean

        'Purpose:   This function executes the SQLs to create the Access database table
        'Called By: DB.CreateDB
        'Calls:     (None)

        On Error GoTo L0

        Dim strSQLCol() As String
        Dim cn As System.Data.OleDb.OleDbConnection
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim varSQLItem As Object
        Dim strSQLError As String = ""
        Dim blnReturn As Boolean = False

        'Create connection
        cn = New OleDb.OleDbConnection
        cmd = New OleDb.OleDbCommand

        With cn
            .ConnectionString = strConn
            .Open()
        End With

        With cmd
            .Connection = cn
            .CommandType = CommandType.Text
        End With

        'Build SQL array
        strSQLCol = Split(strSQL, "SPLIT")

        For Each varSQLItem In strSQLCol

            strSQLError = varSQLItem

            If Trim(varSQLItem) <> "" Then

                blnReturn = True

                With cmd
                    .CommandText = varSQLItem
                    .ExecuteNonQuery()
                    If Err.Number <> 0 Then

                        cmd.Dispose()
                        cn.Close()
                        cn.Dispose()
                        cn = Nothing
                        cmd = Nothing

                        blnReturn = False
                        Return blnReturn

                    End If
                End With


            End If

        Next

        'Remove objects
        cmd.Dispose()
        cn.Close()
        cn.Dispose()

        'Return result
        Return blnReturn

L0:

        ' The connection is closed, so the file is not kept locked.
        If Not cn Is Nothing Then cn.Close()

        ' A failure whose message names the ACE 12.0 provider shows the help article instead of
        ' going to the generic handler.
        If InStr(Err.Description, "Microsoft.ACE.OLEDB.12.0") > 0 Then
            ShowErrorPeldeNorKBSite(mErrorKBDialog.KB_422, Err.Description, Err.Number, Erl(), "ExecuteCreateSQLs")
            Err.Clear()
        Else
            Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "ExecuteCreateSQLs")
        End If

    End Function 'Execute Create SQLs - Ticket Database, Purpose: This function executes the SQLs to create the Access database table



    ''' <summary>
    ''' Reads the Outlook Bitness value for Office 14.0 to 17.0: the native keys in ascending order
    ''' first, then the Wow6432Node keys in descending order. The first non-empty value wins.
    ''' </summary>
    Public Function IsOutlook64Bit() As Boolean

        'Purpose:   This function reads the Outlook bitness from the registry and returns if it is 64 bit

        On Error GoTo L0
        Dim strBitness As String = ""
        Dim intRegHiveKey As Integer = Microsoft.Win32.RegistryHive.LocalMachine
        Dim strRegKeyPath As String = "SOFTWARE\Microsoft\Office\14.0\Outlook"
        Dim strRegLeafValueName As String = "Bitness"
        Dim strValueName As String = ""

        strBitness = Trim(ReadFromRegistry(intRegHiveKey, strRegKeyPath, strRegLeafValueName, strValueName))

        If strBitness = "" Then
            Dim intRegHiveKey2 As Integer = Microsoft.Win32.RegistryHive.LocalMachine
            Dim strRegKeyPath2 As String = "SOFTWARE\Microsoft\Office\15.0\Outlook"
            Dim strRegLeafValueName2 As String = "Bitness"
            Dim strValueName2 As String = ""
            strBitness = Trim(ReadFromRegistry(intRegHiveKey2, strRegKeyPath2, strRegLeafValueName2, strValueName2))
        End If

        If strBitness = "" Then
            Dim intRegHiveKey2 As Integer = Microsoft.Win32.RegistryHive.LocalMachine
            Dim strRegKeyPath2 As String = "SOFTWARE\Microsoft\Office\16.0\Outlook"
            Dim strRegLeafValueName2 As String = "Bitness"
            Dim strValueName2 As String = ""
            strBitness = Trim(ReadFromRegistry(intRegHiveKey2, strRegKeyPath2, strRegLeafValueName2, strValueName2))
        End If

        If strBitness = "" Then
            Dim intRegHiveKey2 As Integer = Microsoft.Win32.RegistryHive.LocalMachine
            Dim strRegKeyPath2 As String = "SOFTWARE\Microsoft\Office\17.0\Outlook"
            Dim strRegLeafValueName2 As String = "Bitness"
            Dim strValueName2 As String = ""
            strBitness = Trim(ReadFromRegistry(intRegHiveKey2, strRegKeyPath2, strRegLeafValueName2, strValueName2))
        End If

        If strBitness = "" Then
            Dim intRegHiveKey2 As Integer = Microsoft.Win32.RegistryHive.LocalMachine
            Dim strRegKeyPath2 As String = "SOFTWARE\Wow6432Node\Microsoft\Office\17.0\Outlook"
            Dim strRegLeafValueName2 As String = "Bitness"
            Dim strValueName2 As String = ""
            strBitness = Trim(ReadFromRegistry(intRegHiveKey2, strRegKeyPath2, strRegLeafValueName2, strValueName2))

        End If

        If strBitness = "" Then
            Dim intRegHiveKey2 As Integer = Microsoft.Win32.RegistryHive.LocalMachine
            Dim strRegKeyPath2 As String = "SOFTWARE\Wow6432Node\Microsoft\Office\16.0\Outlook"
            Dim strRegLeafValueName2 As String = "Bitness"
            Dim strValueName2 As String = ""
            strBitness = Trim(ReadFromRegistry(intRegHiveKey2, strRegKeyPath2, strRegLeafValueName2, strValueName2))

        End If

        If strBitness = "" Then
            Dim intRegHiveKey2 As Integer = Microsoft.Win32.RegistryHive.LocalMachine
            Dim strRegKeyPath2 As String = "SOFTWARE\Wow6432Node\Microsoft\Office\15.0\Outlook"
            Dim strRegLeafValueName2 As String = "Bitness"
            Dim strValueName2 As String = ""
            strBitness = Trim(ReadFromRegistry(intRegHiveKey2, strRegKeyPath2, strRegLeafValueName2, strValueName2))

        End If

        If strBitness = "" Then
            Dim intRegHiveKey2 As Integer = Microsoft.Win32.RegistryHive.LocalMachine
            Dim strRegKeyPath2 As String = "SOFTWARE\Wow6432Node\Microsoft\Office\14.0\Outlook"
            Dim strRegLeafValueName2 As String = "Bitness"
            Dim strValueName2 As String = ""
            strBitness = Trim(ReadFromRegistry(intRegHiveKey2, strRegKeyPath2, strRegLeafValueName2, strValueName2))

        End If

        ' Only "" or exactly "x86" gives False. Any other value, including "X86", gives True.
        If strBitness = "" Or strBitness = "x86" Then
            IsOutlook64Bit = False
        Else
            IsOutlook64Bit = True
        End If

        Exit Function
L0:

        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl(), "Outlook.IsOutlook64Bit")


    End Function 'checks the Outlook bitness
End Module
