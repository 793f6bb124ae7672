' Shows a fixed, multi-paragraph feature description for FenlaRen Advance in a text box and offers
' two ways out. The download action tries to open a web address through the shell and then closes
' the form, and a label simply closes it. The text is filled in when the form loads, after the
' constructor has built the controls, and the form keeps no other state. Every user action handled
' here ends by closing the form.
Option Explicit On

Namespace FenlaRen
    Public Class frmAdFenlaRenAdvance

        ''' <summary>
        ''' Calls the base form constructor first and then InitializeComponent, so the controls
        ''' exist before any handler, including Load, refers to them.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' Runs when the form first loads and replaces whatever TextBox1 held with the description
        ''' text, so each new instance shows the same content.
        ''' </summary>
        Private Sub frmAdFenlaRenAdvance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' The text is one long expression joined with & and line continuations. Each ChrW(13)
            ' & ChrW(10) pair is a carriage return plus line feed, the Windows line break that
            ' starts a new line in the text box. Top-level points begin with '- ', and the toolbar
            ' entries under one of them are indented by two spaces. When editing the text, keep
            ' those pairs and prefixes so the layout is preserved.
            TextBox1.Text = "- It allows you to convert XML encoding. Especially from/to UTF-16. Let's say you have " & _
             "XML file with 'utf-8' encoding. Now by using FenlaRen Advance you can easily convert whole" & _
             " 'utf-8' encoded XML to 'utf-16' encoding and vise versa. There are several other encodi" & _
             "ngs are supported." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "- The special interface on XML Tree view has been designed that allows mod" & _
             "ify XML record in a table/row representation in a Grid-style window." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "- FenlaRen Advance supports Validation an XML against an XSD schema. XML c" & _
             "ontent could be validated against an XSD schema located inside your XML and against a" & _
             "n XSD schema located outside as well." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "- FenlaRen Advance considers any XML file as a database. Since the XML is a datab" & _
             "ase it has tables that are related to each other somehow. The tool provides Relations" & _
             "hips interface window with the possibility to add/update/delete XML tables." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "- FenlaRen Advance has a drop-down toolbar on Grid view pane. The following" & _
             " buttons are located on the toolbar:" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  Create new table" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  Table design" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  The Table Design Interface allows you to modify an " & _
             "existing table structure in your XML or create a new one. You can invoke the Table D" & _
             "esign Interface by clicking on the drop-down Grid toolbar button when a table is sel" & _
             "ected." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  If you would like to save your updates that you made for tables structures yo" & _
             "u need to assign the XSD schema inside your XML first." & _
             " The table structures will be stored in the XSD schema wi" & _
             "thin your XML for further using. For this case the Table Design interface has the sp" & _
             "ecial 'Assign XSD to XML now' button that allows you to do that. If you do not like " & _
             "to appoint the XSD schema your table design updates will not be stored." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  Print" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  Filter" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  The FenlaRen Advance Filter interface helps you to " & _
             "display only those records in an XML table that match one or more criteria. For exam" & _
             "ple, you want to see the products whose price is equal $50. Instead of opening the w" & _
             "hole table in Grid view and scanning the entire list, you can apply a filter." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  You can specify multiple criteria in a single filter. You can also apply a fil" & _
             "ter that is based on multiple columns." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  Font" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  Relationships" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  The XMLF" & _
             "ox Advance allows you to browse the Relationships between tables in XML." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  FenlaRen Advance considers a" & _
             "ny XML file as a relational database. Since the XML is a database it has tables that" & _
             " are related to each other somehow. One of the strengths of a relational database is" & _
             " the ability to relate or associate information about various items in the database." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & _
             "  The FenlaRen Advance provides the possibility to add/update/delete XML tables " & _
             "by using the Relationships interface." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  Convert to" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  In FenlaRen Advance you can output data to sev" & _
             "eral other data format files. The Editor allows you export XML tables or whole XML " & _
             "to the following data files: TXT; convert into CSV (Comma Separated Value) file, con" & _
             "vert into HTML page, create MS Access database, and create Excel file." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  When you" & _
             " export XML you have the following two options:" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  1. 'Convert the current XML table only' " & _
             "that allows you export selected XML table." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  2. 'Export whole XML according to its s" & _
             "tructure'" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "  First option is default." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "- XSL designer interfa" & _
             "ce." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "Besides editing and validating an XML document the FenlaRen Advance allows " & _
             "you to generate special XSL document, which will accompany your final XML document w" & _
             "ith a template XSL style-sheet. Both of these files can be used for your further nee" & _
             "ds such as: web-applications, reports, presentations, and so on. The elegant tabbed " & _
             "design assists you through the XSL generation process." & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10)
        End Sub

        ''' <summary>
        ''' Wired to both Button1.Click and TextBox1.DoubleClick, so double-clicking the description
        ''' does the same as pressing the button: it tries to open the download page and then closes
        ''' the form.
        ''' </summary>
        Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.DoubleClick, Button1.Click
            Try
                ' Process.Start hands the address to the shell, which opens it with the system's
                ' default handler for web addresses. The call does not wait for that handler to
                ' finish.
                System.Diagnostics.Process.Start("http://www.download.example/download.htm")
            Catch ex As Exception
                ' Any exception from the start attempt, whatever its cause, gets the same message
                ' with the application's product name as caption. The exception details are not
                ' shown.
                MessageBox.Show("Internet connection problem!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
            ' This sits outside the Try, so the form closes whether or not the page opened. It
            ' only runs after the modal message box, if one was shown, has been dismissed.
            Me.Close()
        End Sub

        ''' <summary>
        ''' Label1 acts as a plain close control, and clicking it skips the download step entirely.
        ''' </summary>
        Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
            Me.Close()
        End Sub
    End Class
End Namespace
