Imports System.IO

'Class for saving task data
Public Class NG_Task

    Dim _ID As Integer 'Task's ID
    'Connection info
    Dim _Connection As WebConnection

    'Connection info
    'EnableFTPTransfer
    Public Property Enabled() As Integer
    Public Property GroupsOnly() As Integer
    Public Property Name() As String

    'FTP server address
    Public Property FTPServer() As String
    'FTP server user Name
    Public Property FTPUser() As String
    'FTP server user password
    Public Property FTPPassword() As String
    'FTP server start directory
    Public Property FTPDirectory() As String
    'Error message after directory changing
    Public Property FTPError() As String
    'How many files to read
    Public Property FTPFiles() As Integer
    'Directory comments
    Public Property FTPComments() As String


    'Output FTP directory
    Public Property Directory() As String
    'And Directory's comments
    Public Property DirComments() As String

    'Files name
    Public Property DatFileName() As String
    'Enable extended dat file's name
    Public Property DatFileExtended() As Integer
    'Dat files extended name suffix
    Public Property DatFileExtension() As String
    'Enable backup (after successful processing) feature
    Public Property DatFileBackup() As Integer
    'Enable data extendension for backuped files
    Public Property DatFileExtendBackup() As Integer
    'Dat files backup subdirectory
    Public Property DatFileBackupDir() As String
    'Enable automatic downloaded data files removal (when there is no backup of these files
    Public Property DatFileRemove() As Integer 'CheckDatAutoDelete
    'OutputSeparator
    Public Property DatFileSeparator() As Integer 'ComboBoxDatSeparator

    'Report intervals
    Public Property ReportInterval() As Integer
    ''' <summary>
    ''' Unit codes are 1 = days, 2 = weeks, 3 = months.
    ''' </summary>
    Public Property ReportIntervalUnit() As Integer
    'Countervalue of ReportInterval will be entered in days "1" or weeks "2" or months "3"
    'Countervalue of ReportInstant will be entered in 'already passed' "0" or 'current running' "1" or 'current to days' "2" 'start dates
    Public Property ReportInstant() As Integer
    'Report month is manually entered here (Syncro upon data reading
    Public Property SynchroMonth() As Integer
    'Report week
    Public Property SynchroWeek() As Integer
    'Report day
    Public Property SynchroDay() As Integer
    'Report synchronisation time (report least creation)
    Public Property SynchroTime() As String


    'Logic box type
    Public Property FBoxType() As Integer
    'FBoxLogInterval (Automatic, 15, 30, 60, 180, 720 Minutes)
    Public Property HDLogInterval() As Integer
    'Full logging
    Public Property HDLogFullReport() As Integer
    'Include/exclude "No record" items in the dat files.
    Public Property HDLogNoRecItem() As Integer
    'Logic box max log files to download
    Public Property HDLogMaxFiles() As Integer 'FBoxLogFiles => it is function of LogFile name
    'Full log read time
    Public Property HDLogFullReadTime() As String
    'Log read time
    Public Property HDLogReadTime() As String
    'Lastest date of the lastly output rows.
    Public Property HDLogLastDate() As String


    'CSV name in filename
    Public Property OutFileCSVName() As Integer
    'OutputFile filename
    Public Property OutFileName() As String
    'OutputFileTimeStamped
    Public Property OutFileExtended() As Integer

    'Adding a extra worksheet and putting 'raw counters' to it
    Public Property OutFileSheet() As String
    Public Property OutFileOrientation() As Integer
    'Choosing output file type Excel 95/2000 or Excel 2007                
    Public Property OutFileType() As Integer


    'Starting cell in xls/xlsx file
    Public Property OutFileStartCell() As String
    'Adding source file's name to file's top.
    Public Property OutFileNameCell() As String

    'Template option
    Public Property OutFileUseTemplate() As Integer
    'Folder + Files base name for template
    Public Property OutFileTemplateBase() As String
    'Template workbook for writing data
    'With empty spreadsheets
    Public Property OutFileTemplate() As String
    Public Property OutFileDirectory() As String
    'Control remote file's overwriting
    Public Property OutFileOverwrite() As Integer
    Public Property OutFileMatchHeader() As Integer
    Public Property OutFileHasCustomCounterSheet() As Integer
    Public Property OutFileCustomSheet() As String

    'Information about writing feature
    Public Property WriteAborted() As Boolean

    Public Property WriteError() As String
    'Output file's name 
    Public Property WriteOutFileName() As String

    'Creating report files for different managers.
    Public Property WriteTempFile() As Boolean
    'Writing report files for different managers.
    Public Property TemporaryFile() As String
    Public Property WriteOutIndex() As Integer
    'Is excel file opened
    Public Property OpenOutFile() As Integer

    'Reading  cv file file name for writing the data of that file.
    Public Property ReadCSVFileName() As String

    'Reporting if any fatal error occures.
    Public Property FatalError() As Boolean

    'First type Centro or Agri
    'Manager type- source
    Public Property ManagSrc() As String
    'Czy wszystkie 1 all 0 wybrane
    Public Property ManagAll() As Integer
    'Miesiąc i dzień od ktorego jest raport
    Public Property ManagFrom() As Integer
    'Miesiąc i dzień do ktorego jest raport
    Public Property ManagTo() As Integer
    'Dzienny albo miesieczny
    Public Property ManagFile() As Integer
    'Tmp
    Public Property ManagTmp_1() As String
    Public Property ManagTmp_7() As String
    Public Property ManagTmp_30() As String
    Public Property ManagTmp_All() As String
    'Combo
    Public Property ManagCom() As String
    Public Property ManWeekStart() As Date
    Public Property ManReportDays() As Integer
    Public Property ManFirstDay() As Date
    Public Property ManLastDay() As Date
    'Rokreportu
    Public Property ManReportYear() As Integer

    'Access internally!
    Friend Property Connection() As WebConnection
        Get
            Return _Connection
        End Get
        Set(value As WebConnection)
            _Connection = value
        End Set
    End Property
    ''' <summary>
    ''' Read-only outside; use setNewID to replace the ID.
    ''' </summary>
    Friend ReadOnly Property ID() As Integer
        Get
            Return _ID
        End Get
    End Property

    ''' <summary>
    ''' Every task starts from the full set of working defaults; _ID is assigned first and Reset
    ''' never touches it.
    ''' </summary>
    Public Sub New(ID As Integer)
        _ID = ID
        Reset()
    End Sub

    Friend Sub Reset()
        ' Any exception ends the reset silently, so every property after the failing line keeps
        ' its earlier value, or its type default when called from New.
        Try
            'Set working defaults
            _Connection = New WebConnection("pcd-demo.example:1020", ModDeclaration.AuthMode.WebFTP_HTTP, "INTFLASH:/", "ENERGYLOG/SBUS_P0", "", "", "", "")
            Enabled = 0 'CheckOutputFileEnabled

            ' First entry of the manager type list is the default source.
            ManagSrc = ReportFunctions.MangerType(0)
            ManagCom = ""
            ' 1 means all managers are included, 0 only the selected ones.
            ManagAll = 1

            ' These task-level FTP fields are separate copies of the Connection values set below;
            ' Reset gives both the same values, and nothing in this class keeps them in step
            ' afterwards.
            FTPServer = "pcd-demo.example:1020" 'TextBoxFTPHostname
            FTPDirectory = "M2_FLASH"
            FTPUser = "root"
            FTPPassword = "YOUR_FTP_PASSWORD"
            FTPError = "" 'the global error message's storing in FTPChangeCDDirectory function.

            ' Connection returns _Connection, so this block must stay after the new WebConnection
            ' is assigned above; moved earlier it would meet Nothing and stop the reset.
            Connection.AuthenticationMethod = ModDeclaration.AuthMode.WebFTP_HTTP
            Connection.FTPUser = "root"
            Connection.FTPPassword = "YOUR_FTP_PASSWORD"
            Connection.HTTPPassword = "YOUR_HTTP_PASSWORD"

            Directory = "" 'TextbBoxFTPRemoteDir
            DatFileName = "myLogFile*" 'Text Box Dat files name (filter mask)
            DatFileExtended = 0 ' CheckExtendedDatFilename
            DatFileExtension = ".CSV" 'TextBoxDatFileExtFilter
            DatFileBackup = 0 'CheckBoxDatKeepBackups
            DatFileExtendBackup = 0 'CheckDatExtendPrevName
            DatFileBackupDir = "" 'DatBackupDirName
            DatFileRemove = 0 'CheckDatAutoDelete
            DatFileSeparator = 0 'ComboBoxDatSeparator


            ReportInterval = 1
            ' With ReportInterval = 1 this makes one report per month.
            ReportIntervalUnit = 3 '  '1 day, 2- week, 3- months
            ReportInstant = 1
            SynchroMonth = 1 ' ComboBoxReportMonth => datCBReportMon
            SynchroWeek = 0 'Not applicaple
            ' Together with SynchroMonth = 1 the report is synchronised to day 1.
            SynchroDay = 1 '1 persious month value   'ComboBoxReportDa
            ' Times are kept as "HH:mm:ss" strings, not as Date values.
            SynchroTime = "00:00:00"

            'Set the current Fbox (logic box) type. Only F2 and F5 supports. The maximum channel number is depend on it.
            FBoxType = 2

            'Autom, 1, 15, 30, 60, 180, 720
            HDLogInterval = 0 ' => it is autom (may be changed to 15)
            HDLogNoRecItem = 0 'Alapb?l kiirat on, mint a report napl?ban is. 'fbReadFull cbReport1
            ' Upper bound on log files fetched in one run from the logic box.
            HDLogMaxFiles = 10 '5log*.csv, 'fbReadFull cbMaxLog
            HDLogReadTime = "00:00:00"
            ' The full read runs an hour after the regular read time set above.
            HDLogFullReadTime = "01:00:00"
            ' Empty means no rows have been written yet, so no last date applies.
            HDLogLastDate = "" 'Utoljara kiirt sor idopontja. Ezt kell elmenteni a kovetkezo kiirashoz. Ez a fajl vegerol kell, hogy kiderüljön. 

            HDLogFullReport = 1 'Teljes 1 re allitasa,
            OutFileCSVName = 1 '1 ha a cső a fájl elejére kerüljön. -e kerül a fajl vegere.

            'Simple setting
            OutFileName = "S-EnergyReport" 'TextBoxReportName "resOutFileName"
            OutFileExtended = 0 ' '1 ha a riportnév időbélyegezett kell, hogy legyen.
            OutFileSheet = "Counter" 'TextBoxExcelSheetname
            OutFileHasCustomCounterSheet = 0
            ' Uj sheet, amire rakodunk minden nyers adatot.
            OutFileCustomSheet = "CustomCounter"

            OutFileOrientation = 0 '  'ComboBoxReportFormat
            ' 0 selects the Excel 95/2000 format.
            OutFileType = 0 '0===Excel 95/2000, Excel 2007 format ComboBoxReportExcelType

            'Ez az uj direkt tettuk a bocsab stilus osszhangba hozasara.
            OutFileStartCell = "A14" 'Ez fixalva van.                     resOutFileStartCell
            OutFileNameCell = "" 'Vagy ezt hasznalja, vagy CSV nev. Ha ezt hasznaljuk folyamatosan toltunk be a cellak. Mar nincs CSV a cell. A name

            OutFileUseTemplate = 1 ' Hasznaljon sablont es vegye a headeinget onnan? Tehat a reportol fuggetlenul teljesen.
            ' {$d} is left in the stored name as a placeholder; only the file check below strips
            ' it.
            OutFileTemplateBase = IO.Path.Combine(ReportFunctions.NGApp.TemplateDir, "S-EnergyReport{$d}.xls") 'Csak osszehasonlitashoz kell.
            GroupsOnly = 0 'GroupEnergyManager
            Name = "S-EnergyReport"
            ' With the placeholder removed the check looks for, e.g.,
            ' TemplateDir\S-EnergyReport.xls, not the name as stored.
            Dim sTmplName As String = OutFileTemplateBase.Replace("{$d}", "")
            ' File.Exists also returns False for an invalid path or an unreadable folder, so those
            ' cases fall back too.
            If Not IO.File.Exists(sTmplName) Then
                ' The fallback template is not checked for existence.
                OutFileTemplateBase = IO.Path.Combine(ReportFunctions.NGApp.TemplateDir, "EnergyManager{$d}.xls")
            End If
            OutFileDirectory = ReportFunctions.NGApp.ReportsDir

            ' 0 leaves existing report files in place.
            OutFileOverwrite = 0 ' mindig="0" ha van kiterj. az idobelyeggel

            OutFileMatchHeader = 0 'Teljesitmeny exportja

            'Information about writing feature
            WriteAborted = False
            WriteError = ""
            'Output file's name is stored here
            WriteOutFileName = ""            'Creating report files for different managers.
            ' Runtime state, not settings: each reset clears the results of the last write.
            WriteTempFile = False 'Indicates that the temporary file was created.
            TemporaryFile = "" 'Contains the allocated temporary file's name for read CSV and writing its output files.
            ' Counts report cycles and starts from zero after every reset.
            WriteOutIndex = 0  'Report cycle index
            ' 0 means no workbook is open.
            OpenOutFile = 0 'xls file open index
            ReadCSVFileName = "" 'csv file path name       

        Catch ex As Exception
        End Try
    End Sub

    'ID set after making task entry backup
    Friend Function setNewID(iNewID As Integer) As Boolean
        Try
            ' Apart from New, this is the only place in the class that changes _ID; outside code
            ' sees it through the read-only ID.
            _ID = iNewID
            setNewID = True
        Catch ex As Exception
            setNewID = False
        End Try
    End Function
End Class
