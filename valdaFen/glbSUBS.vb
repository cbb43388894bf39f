Imports System.IO
Imports System.Environment
Imports btLanguage.UI
Imports btINIhelper.INIhelper
Imports btAbout.About
Imports btLMClient.Client
Imports btLogging.Logging
Imports btRegistyHandler.RegistryHandler
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Security.Cryptography

''' <summary>
''' Module-level fields are shared by the whole tool, so any form can read or change these settings
''' and values persist for the whole process.
''' </summary>
Module glbSUBS
	'' ----------------------------------------------------------------------------------------------------
	'      SysName:  btDatenbank Converter
	'      PrgName:  glbSUBS.bas 
	'                Global declarations, variables and subs and other stuff for valdaFen
	'       Date:    2019
	'' ----------------------------------------------------------------------------------------------------

	Public SWversion As String  ' Display Software Version in AboutDlg
	Public Const JobTitle As String = "btDatenbank Converter"
	Public Const SWtitleShort As String = "btDatenbank Converter"

	Public Const SWcopyright As String = "1990-2019, Example Software"
	Public Const SWwww As String = "http://www.software.example"
	Public realSWversion As String

	Public Const RegTitle As String = "valdaFen"
	Public PlatformType As String       ' WINNT, WIN95, WIN16 - PLAT_WIN95, PLAT_WINNT, PLAT_WIN386
	''' <summary>
	''' These paths start as String.Empty rather than Nothing, so they can be concatenated or tested
	''' for length before being set.
	''' </summary>
	Public HOMEPath As String = String.Empty
	Public AppDataPath As String = String.Empty
	Public origdir As String
	Public BINPath As String
	Public LicFileName As String = String.Empty

	Public Const LicFactor1 As Decimal = 7.323
	Public Const LicFactor2 As Decimal = 3.2948
	Public LicCheck As Boolean
	Public cString As String
	Public Database As String
	Public Provider As String
	Public DatabaseName As String
	Public cnnCursorLocation As String = String.Empty
	Public rstCursorLocation As String = String.Empty

	Public WorkFromSrcSide As Boolean
	Public WorkFromDestSide As Boolean

	Public Const MaxNoOfAttr As Short = 400 ' max no of attributes in tables 
	Public Const MaxNoOfTbl As Short = 150

	Public UseVisualFormResizer As Boolean      ' for Installer only => Screen Resize 

	Public CommitT As Short ' in DoFunctions()

	Public DevEnviron As Short
	Public DebugOutputOn As Boolean
	''' <summary>
	''' A bare file name, so it resolves against the current working directory unless it is combined
	''' with a path.
	''' </summary>
	Public DebugOutputFile As String = "valdaFenDebug.txt"
	Public ZipCompressionLevel As String = String.Empty

	Public DNmode As Short ' 0=normal run, 1 = show status of running DoNothing() Subs, 2 = Testing Do while Not rst.EOF, 3 = testing loops, 4 = write SQL statements to file/screen
	Public MsgOnScreen As String
	Public msg As String
	Public ShowErrorMsgboxes As Boolean

	Public INIfile As String
	Public IniMappingFilesName As String
	Public SuchKey As String
	''' <summary>
	''' An upper bound of MaxNoOfAttr gives 401 elements per array (indexes 0 to 400). Both arrays
	''' are String.
	''' </summary>
	Public SuchKeyValue(MaxNoOfAttr), SuchKeyValueTxt(MaxNoOfAttr) As String     ' max no of attributes in tables 
	Public SuchLaenge As Short

	Public SimulateConversion As Boolean        ' simulate all action steps, not only first 100 lines
	Public SimulateConversionSuccess As Boolean ' only simulate copy process on success
	Public SelectTableExpr As String
	Public SelectDatabaseTypeExpr As String

	Public ButtonsColorized As Boolean
	Public StopProcessing As Boolean
	Public SchemaNameDestination As String
	Public SchemaNameSource As String

	Public SourceCultureName As String
	Public SourceDateTimeFormat As String
	Public SourceDateTimeFormatFix As Boolean
	Public TargetCultureName As String
	Public TargetDateTimeFormat As String
	Public TargetDateTimeFormatFix As Boolean

	Public AllowUpperCaseLetters As Boolean
	Public AllowSpaces As Boolean
	Public AllowSpecialChars As Boolean
	Public ChangeTimestamp2TextColumnFormat As Boolean
    Public AllowBlankTimestamp As Boolean


End Module
