Option Strict On
Option Explicit On 

Imports System.Data.OleDb

''' <summary>
''' Modal lookup over the ΜΑΘΗΤΕΣ table. The chosen student's ID reaches frmMain through the global
''' intCode, not through DialogResult.
''' </summary>
Public Class frmFindExpress
    ''' <summary>
    ''' The database path is relative, so ΜΑΘΗΤΕΣ.MDB is looked for from the process's working
    ''' directory.
    ''' </summary>
    Private strConn As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=ΜΑΘΗΤΕΣ.MDB"
    Private daStudents As OleDbDataAdapter
    Private dsStudents As DataSet
    Private Tbl As DataTable
    Private DisplayFieldsInGrid As ArrayList = New ArrayList ' Πεδία για εμφάνιση των δεδομένων τoυ πίνακα που δέχεται FindExpress
    Private DisplayFieldItem As New FindExpress.FindExpress.FieldsArrayListItem

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub frmFindExpress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every row and column is loaded into memory each time the dialog opens, and the control
        ' is handed this in-memory table.
        daStudents = New OleDbDataAdapter("Select * from ΜΑΘΗΤΕΣ", strConn)
        dsStudents = New DataSet
        daStudents.Fill(dsStudents, "Students")
        Tbl = dsStudents.Tables("Students")

        ' FindField, ReturnField and each FieldName must match column names of ΜΑΘΗΤΕΣ exactly.
        ' ReturnValue starts at -1, the same value frmMain treats as no choice.
        With FindExpress1
            ' Φέρνουμε από το Table(Πίνακα Students ) του DataSet( dsStudents) όλους τους μαθητές
            .DataTableSource = Tbl
            ' Ορίζουμε το πεδίο που αφορά η αναζήτηση
            .FindField = "ΕΠΩΝΥΜΟ"
            ' Όταν ανοίξει η φόρμα η περιοχή αρχικοποιείται με την τιμή αναζήτησης "ΠΑΠ"
            .FindValue = "ΠΑΠ"
            ' Σαν αποτέλεσμα τελικό της φόρμας αυτής θα επιστρέψει ο κωδικός του μαθητή.Καθορίζουμε στην
            ' περιοχή το πεδίο αυτό
            .ReturnField = "ID"
            ' Αρχικοποιούμε την τιμή αυτή
            .ReturnValue = -1
            ' Σαν απάντηση που θα κλείσει η περιοχή αυτή θα επιστρέψει (αν υπάρχει επιλογή) σε μια Integer variable
            ' (εδώ την intCode που την ορίσαμε σαν global στο Module Module1) την τιμή του πεδίου που ορίσαμε ως 
            ' ReturnField (=ID)
            ' σαν τιμή της τρέχουσας εύρεσης
            ' Καθορίζουμε τα πεδία που θα εμφανιστούν στον selection grid της FindExpress 
            DisplayFieldItem.FieldName = "ID"   'To πεδίο του νομικού πίνακα
            DisplayFieldItem.Caption = "Κωδικός" 'Τίτλος που θα εμφανίζεται στον χρήστη στην κεφαλίδα
            DisplayFieldItem.Alignment = HorizontalAlignment.Right 'Στοίχιση
            DisplayFieldItem.DataTypeOfField = "System.Int32" 'Τύπος δεδομένων
            'Και το μέγεθος
            DisplayFieldItem.ColWidth = 50
            'Προστίθεται στο arraylist το item αυτό με τις πληροφορίες για το Display στο grid
            'ΠΡΟΣΟΧΗ ΤΑ ΟΡΙΖΕΙΣ ΜΕ ΤΗ ΣΕΙΡΑ ΕΜΦΑΝΙΣΗΣ
            DisplayFieldsInGrid.Add(DisplayFieldItem)
            'Πρώτο πεδίο
            DisplayFieldItem = New FindExpress.FindExpress.FieldsArrayListItem
            DisplayFieldItem.FieldName = "ΕΠΩΝΥΜΟ"                       'To πεδίο του νομικού πίνακα
            DisplayFieldItem.Caption = "Επώνυμο"                         'Τίτλος που θα εμφανίζεται στον χρήστη στην κεφαλίδα
            DisplayFieldItem.Alignment = HorizontalAlignment.Left       'Στοίχιση
            DisplayFieldItem.DataTypeOfField = "System.String"          'Τύπος δεδομένων
            DisplayFieldItem.ColWidth = 90   'Και το μέγεθος
            'Προστίθεται στο arraylist το item αυτό με τις πληροφορίες για το Display στο grid
            'ΠΡΟΣΟΧΗ ΤΑ ΟΡΙΖΕΙΣ ΜΕ ΤΗ ΣΕΙΡΑ ΕΜΦΑΝΙΣΗΣ
            DisplayFieldsInGrid.Add(DisplayFieldItem)
            'Δεύτερο πεδίο
            DisplayFieldItem = New FindExpress.FindExpress.FieldsArrayListItem
            DisplayFieldItem.FieldName = "ΟΝΟΜΑ"                        'To πεδίο του νομικού πίνακα
            DisplayFieldItem.Caption = "Όνομα"                          'Τίτλος που θα εμφανίζεται στον χρήστη στην κεφαλίδα
            DisplayFieldItem.Alignment = HorizontalAlignment.Left       'Στοίχιση
            DisplayFieldItem.DataTypeOfField = "System.String"          'Τύπος δεδομένων
            DisplayFieldItem.ColWidth = 90   'Και το μέγεθος
            'Προστίθεται στο arraylist το item αυτό με τις πληροφορίες για το Display στο grid
            'ΠΡΟΣΟΧΗ ΤΑ ΟΡΙΖΕΙΣ ΜΕ ΤΗ ΣΕΙΡΑ ΕΜΦΑΝΙΣΗΣ
            DisplayFieldsInGrid.Add(DisplayFieldItem)
            'Tρίτο πεδίο
            DisplayFieldItem = New FindExpress.FindExpress.FieldsArrayListItem
            DisplayFieldItem.FieldName = "ΗΜΕΡΟΜ_ΕΓΓΡΑΦΗΣ"            'To πεδίο του νομικού πίνακα
            DisplayFieldItem.Caption = "Ημερ/νία"          'Τίτλος που θα εμφανίζεται στον χρήστη στην κεφαλίδα
            DisplayFieldItem.Alignment = HorizontalAlignment.Right     'Στοίχιση
            DisplayFieldItem.DataTypeOfField = "System.DateTime"        'Τύπος δεδομένων
            DisplayFieldItem.ColWidth = 70                              'Και το μέγεθος
            'Προστίθεται στο arraylist το item αυτό με τις πληροφορίες για το Display στο grid
            'ΠΡΟΣΟΧΗ ΤΑ ΟΡΙΖΕΙΣ ΜΕ ΤΗ ΣΕΙΡΑ ΕΜΦΑΝΙΣΗΣ
            DisplayFieldsInGrid.Add(DisplayFieldItem)
            DisplayFieldItem = New FindExpress.FindExpress.FieldsArrayListItem

            ' Δικοί μας καθορισμοί
            .DisplayFields = .ArrayListToString(DisplayFieldsInGrid) ' Το τελικό string που θα σταλεί σαν παράμετρος στη FindExpress 
        End With
    End Sub

    ''' <summary>
    ''' The message is shown and the dialog stays open, and intCode is left as it was.
    ''' </summary>
    Private Sub FindExpress1_OnErrorFindExpress() Handles FindExpress1.OnErrorFindExpress
        'Σε περίπτωση error
        MsgBox(FindExpress1.ErrorMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OKOnly, "Σφάλμα")
    End Sub

    ''' <summary>
    ''' Esc closes the dialog without writing intCode, so frmMain keeps whatever value it held
    ''' before.
    ''' </summary>
    Private Sub FindExpress1_OnEscPressed() Handles FindExpress1.OnEscPressed
        Me.Close()
    End Sub

    ''' <summary>
    ''' ReturnValue is an Object, and CInt throws if it holds something not convertible to Integer.
    ''' An unchanged -1 passes the Nothing check and reaches frmMain as no choice.
    ''' </summary>
    Private Sub FindExpress1_OnSelected() Handles FindExpress1.OnSelected
        'Ελέγχουμε αν Επέστρεψε κάποια Τιμή
        If Not FindExpress1.ReturnValue Is Nothing Then intCode = CInt(FindExpress1.ReturnValue) ' Ενημερώνει την global variable με τον 
        ' κωδικό όπως βρέθηκε
        Me.Close()
    End Sub
End Class
