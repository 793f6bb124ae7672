' Holds the application's settings and shared state as fields of one Friend module, each starting
' at its declared default when the module is first touched. Two values are worked out at that
' point from the running program: the folder the executable sits in, and a per-user data folder.
' The rest are plain defaults for find and replace, fonts, grid and table look, page visibility
' and XML output. Every field is public and writable, so any code in the assembly shares and can
' change the same values, and nothing here guards them.
Namespace FenlaRen
Friend Module AppDefaults

#Region "Declarations"
    ''' <summary>
    ''' Read once when the module starts; only its OriginalFilename is used, to work out
    ''' ApplicationFolder.
    ''' </summary>
    Private versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
    ''' <summary>
    ''' Strips the file name from the executable path three ways, because Replace here matches case
    ''' exactly: as recorded, all upper case, and with only its last three characters upper-cased.
    ''' For example, with OriginalFilename "App.exe" and path "C:\Tools\App.EXE", the third form is
    ''' "App." &amp; "EXE", which leaves "C:\Tools\" with its trailing backslash.
    ''' </summary>
    Public ApplicationFolder As String = Replace(Replace(Replace(Application.ExecutablePath, versionInfo.OriginalFilename, ""), UCase(versionInfo.OriginalFilename), ""), Mid(versionInfo.OriginalFilename, 1, Len(versionInfo.OriginalFilename) - 3) & UCase(Right(versionInfo.OriginalFilename, 3)), "")
    ''' <summary>
    ''' Ends in a backslash, so file names can be appended straight on.
    ''' </summary>
    Public UserDataFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\DrareRen\FenlaRen\"
    Public FindText As String
    Public ReplaceText As String
    Public FindDialogTop As Integer = 200
    Public FindDialogLeft As Integer = 300
    Public FindDialogUsed As Boolean = False
    Public ViewMode As Integer
    Public FindMatchCase As Boolean = False
    Public FindUpward As Boolean = False
    Public FindHighlighted As Boolean = False
    Public FindAction As Integer = 0
    ''' <summary>
    ''' History is kept as one string.
    ''' </summary>
    Public FindHistory As String = ""
    Public ReplaceHistory As String = ""
    ''' <summary>
    ''' Font families are held as comma-separated lists, and sizes and styles are held as text.
    ''' </summary>
    Public DefaultFontFamily As String = "Courier, sans-serif"
    Public DefaultFontStyle As String = "Regular"
    Public DefaultFontSize As String = "8"
    Public TreeFontFamily As String = "Courier, sans-serif"
    Public TreeFontStyle As String = "Regular"
    Public TreeFontSize As String = "8"
    Public DefaultTabName As String = "Tab1"
    Public CommandLineFile As String = ""
    Public ZoomLevel As Integer = 1
    Public DocumentChanged As Boolean = False
    Public XmlNodePrefix As String = "xs"
    Public ScriptFollowsTree As Boolean = True
    Public TreeFollowsScript As Boolean = True
    Public XsltPath As String
    Public XmlDeclaration As String
    Public NamespacePrefix As String
    Public DtdPath As String
    Public SchemaPath As String
    Public OutputEncoding As String
    Public IndentString As String
    Public RootElementName As String
    Public DocumentEncoding As String
    Public DocumentVersion As String
    ''' <summary>
    ''' The Unicode byte order mark, U+FEFF, kept as a one-character string.
    ''' </summary>
    Public ByteOrderMark As String = ChrW(&HFEFF)
    Public EnableUndo As Boolean = True
    Public EnableRedo As Boolean = True
    Public UseAlternatingRowColor As Boolean = True
    ''' <summary>
    ''' Grid colours are held as the decimal text of signed integers, not as names.
    ''' </summary>
    Public GridBackColor As String = "-1"
    Public GridAlternatingBackColor As String = "-2894893"
    Public GridHeaderForeColor As String = "-8689426"
    Public GridForeColor As String = "-12042869"
    Public GridHeaderBackColor As String = "-1644806"
    Public CellEditMode As Integer = 0
    Public CellEditTrigger As String = "EditOnEnter"
    Public AutoSizeRowsMode As String = "DisplayedCellsExceptHeaders"
    Public BorderStyle As String = "SunkenVertical"
    Public AllowUserToResizeRows As Boolean = True
    Public RowSelectionStyle As String = "FullRowSelect"
    Public WrapCellText As Boolean = True
    Public AutoSizeColumnsMode As String = "AllCellsExceptHeader"
    Public AllowUserToResizeColumns As Boolean = True
    Public TooltipFontFamily As String = "Tahoma"
    Public TooltipFontStyle As String = "Regular"
    Public TooltipFontSize As String = "8"
    Public ShowTooltips As Boolean = False
    Public ShowHints As Boolean = False
    Public ShowScrollBars As Boolean = False
    Public ShowTabIcons As Boolean = True
    Public HideSchemaTree As Boolean = False
    Public ReadOnlyMode As Boolean = False
    Public HideViewPage As Boolean = False
    Public HideScriptPage As Boolean = False
    Public HideTreePage As Boolean = False
    Public HideGridPage As Boolean = False
    ''' <summary>
    ''' Number of decimal places to keep.
    ''' </summary>
    Public DecimalPlaces As Integer = 3
    Public UseCustomLocale As Boolean = False
    Public PathSeparator As String = "/"
    Public ShowPrintPreview As Boolean = False
    Public HeaderFontFamily As String = "Courier, sans-serif"
    ''' <summary>
    ''' From here on, colours are held as names, except OddRowBackColor, which is six hex digits
    ''' without a prefix.
    ''' </summary>
    Public HeaderForeColor As String = "black"
    Public HeaderRowBackColor As String = "lightblue"
    Public HeaderFontStyle As String = "Regular"
    Public HeaderFontSize As String = "8"
    Public OddRowFontFamily As String = "Courier, sans-serif"
    Public OddRowForeColor As String = "darkblue"
    Public OddRowBackColor As String = "E9E9E9"
    Public OddRowFontStyle As String = "Regular"
    Public OddRowFontSize As String = "8"
    Public EvenRowFontFamily As String = "Courier, sans-serif"
    ''' <summary>
    ''' Declared As Object, unlike its String siblings, although its default is still a colour name.
    ''' </summary>
    Public EvenRowForeColor As Object = "black"
    Public EvenRowBackColor As Object = "white"
    Public EvenRowFontStyle As String = "Regular"
    Public EvenRowFontSize As String = "8"
    Public TableBackColor As String = "white"
    Public TableBorderColor As String = "black"
    Public TableBorderColorLight As String = "white"
    Public TableBorderColorDark As String = "white"
    ''' <summary>
    ''' Table border, padding and spacing are numbers held as text.
    ''' </summary>
    Public TableBorderWidth As String = "0"
    Public TableCellPadding As String = "1"
    Public TableCellSpacing As String = "2"
    Public TransformMnemonicCodes As Boolean = False
    Public IsLocked As Boolean = False
    ''' <summary>
    ''' Off by default, so overwriting goes ahead without asking.
    ''' </summary>
    Public ConfirmOverwrite As Boolean = False

#End Region

End Module


End Namespace
