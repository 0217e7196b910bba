' A Windows Forms user control that searches a DataTable on one column and lets the user pick a
' row, returning the value of another column. The host sets DataTableSource first, which fills
' blank captions and builds the lists of field descriptions; FindField and ReturnField then name
' columns of that table, and DisplayFields may narrow or reorder the columns shown. A search
' starts from the button or from Enter, and builds a filter from the text box value according to
' the find column's type. It then copies the matching rows into a new table holding only the
' display fields and binds the grid to that table's view through a freshly built table style.
' Choosing a row stores the return column's value in ReturnValue and raises OnSelected, Escape or
' Cancel raise OnEscPressed, and failures put a message in ErrorMsg and raise OnErrorFindExpress.
Imports System.Math


<System.AttributeUsage(System.AttributeTargets.All And Not System.AttributeTargets.GenericParameter)>  _
Public Class FindExpress
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Raised by SelectGridRow only after ReturnValue holds the chosen row's value, so a handler
    ''' can read ReturnValue at once.
    ''' </summary>
    Public Event OnSelected()
    ''' <summary>
    ''' Raised for Escape in the control, the text box, the button or the grid, and for the Cancel
    ''' button; the control does nothing more itself, so closing or hiding is left to the handler.
    ''' </summary>
    Public Event OnEscPressed()
    ''' <summary>
    ''' Carries no arguments; every raise in this class sets ErrorMsg just before it, so a handler
    ''' reads the message from that property.
    ''' </summary>
    Public Event OnErrorFindExpress()

    ''' <summary>
    ''' Describes one column of the source table; the width and alignment are chosen from the
    ''' column's type in CreateFieldsArrayList. As a structure stored in an ArrayList, each item
    ''' read out is a copy, so a change only takes effect once the copy is written back into the
    ''' list.
    ''' </summary>
    Public Structure FieldsArrayListItem
        Dim FieldName As String
        Dim Caption As String
        ''' <summary>
        ''' Full type name as given by Type.ToString, such as System.Int32;
        ''' CreateTableFromArrayListAndCopyData turns it back into a type with System.Type.GetType.
        ''' </summary>
        Dim DataTypeOfField As String
        Dim Alignment As HorizontalAlignment
        ''' <summary>
        ''' Grid column width in pixels, applied to the column style and summed by CreateDataGrid to
        ''' decide whether the control must grow.
        ''' </summary>
        Dim ColWidth As Integer
    End Structure
    Private Structure GridSizeCharInPixelsEnum
        Dim SizeHeaderGridChar As SizeF
        Dim SizeTextGridChar As SizeF
    End Structure
    Private _GridSizeCharInPixels As GridSizeCharInPixelsEnum
    ''' <summary>
    ''' Shared scratch value: each method that walks a field list loads an item into it, changes it
    ''' and, where needed, writes it back. No method relies on what an earlier call left in it.
    ''' </summary>
    Private _FieldsArrayListItem As FieldsArrayListItem
    ''' <summary>
    ''' The view the grid is bound to. It starts as an empty read-only view with no table, is
    ''' replaced by every successful search, and SelectGridRow reads the chosen row from it by the
    ''' grid's row index.
    ''' </summary>
    Private _objDataView As DataView
    ''' <summary>
    ''' The searched table. Searches only read its rows, but MakeCaptions, GetCaption and SetCaption
    ''' write its column captions.
    ''' </summary>
    Private _DataTableSource As DataTable
    ''' <summary>
    ''' A column of _DataTableSource; its DataType decides how FindData and CheckValid treat the
    ''' search text. It stays Nothing until FindField names an existing column.
    ''' </summary>
    Private _FindField As DataColumn
    ''' <summary>
    ''' Kept equal to the text box contents by txtFind_TextChanged and by the FindValue setter.
    ''' </summary>
    Private _FindValue As String
    Private _BoundField As DataColumn
    ''' <summary>
    ''' The value last chosen from the grid, or Nothing after a selection attempt with no current
    ''' row.
    ''' </summary>
    Private _BoundValue As Object
    ''' <summary>
    ''' The display fields in grid column order; this order is also the column order of each copied
    ''' result table. AllFieldsArrayList keeps an item for every source column, whatever
    ''' DisplayFields selects.
    ''' </summary>
    Private _FieldsArrayList As ArrayList
    Private _ErrorMsg As String
    '---- Declarations for appearance properties --------------
    'Μεταβλητή αποθήκευσης του χρώματος προσκηνίου για το TextBox της εύρεσης
    Private _ForeColorTextBox As Color
    'Μεταβλητή απoθήκευσης του ForeColor για το button εύρεσης
    Private _ForeColorButton As Color
    'Mεταβλητή απoθήκευσης του ForeColor για το Header του Grid
    Private _ForeColorHeaderGrid As Color
    'Μεταβλητή απoθήκευσης του ForeColor για το Text του Grid
    Private _ForeColorTextGrid As Color
    'Μεταβλητή απoθήκευσης του ForeColor για την επιλεγμένη γραμμή του grid
    Private _ForeColorSelectGrid As Color
    'Μεταβλητή απoθήκευσης του BackColor για το button εύρεσης
    Private _BackColorButton As Color
    'Mεταβλητή απoθήκευσης του BackColor για το Header του Grid
    Private _BackColorHeaderGrid As Color
    'Μεταβλητή απoθήκευσης του BackColor για το Text του Grid
    Private _BackColorTextGrid As Color
    'Μεταβλητή απoθήκευσης του BackColor για την επιλεγμένη γραμμή του grid
    Private _BackColorSelectGrid As Color
    'Μεταβλητή απoθήκευσης του Font για το TexBox της εύρεσης
    Private _FontTextBox As Font
    'Μεταβλητή απoθήκευσης του Font για το button εύρεσης
    Private _FontButton As Font
    'Mεταβλητή απoθήκευσης του Font για το Header του Grid
    Private _FontHeaderGrid As Font
    'Μεταβλητή απoθήκευσης του Font για το Text του Grid
    Private _FontTextGrid As Font
    'Μεταβλητή εμφάνισης ή μη των Headers του Grid
    Private _VisibleGridHeaders As Boolean
    '---- Declarations for other -----------------------------------
    Private _strAbout As String
    ''' <summary>
    ''' These events, like the ForeColor and Font properties below, are hidden from the property
    ''' grid and from code completion; the colors and fonts of the parts are set through the
    ''' dedicated properties instead.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.BrowsableAttribute(False)> Public Event ForeColorChanged(ByVal sender As Object, ByVal e As EventArgs)
    <System.ComponentModel.BrowsableAttribute(False), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> Public Event FontChanged(ByVal sender As Object, ByVal e As EventArgs)

    ' == Begin ------Support of properties in PropertyGrid ----------
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.BrowsableAttribute(False), System.ComponentModel.CategoryAttribute("Data"), System.ComponentModel.DescriptionAttribute("Το μήνυμα λάθους")> Property ErrorMsg() As String
        Get
            Return _ErrorMsg
        End Get
        Set(ByVal Value As String)
            _ErrorMsg = Value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before FindField, ReturnField, SetCaption or any search, because all of them
    ''' read _DataTableSource.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Data"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.DescriptionAttribute("Το DataTable αντικείμενο απ' όπου θα προέλθουν τα πεδία για το Grid")> Property DataTableSource() As DataTable
        Get
            Return _DataTableSource
        End Get
        Set(ByVal Value As DataTable)
            ' Nothing empties both field lists and forgets the find and return columns, but keeps
            ' the previous table reference; a search then stops with the no-find-field error.
            If Value Is Nothing Then
                _FieldsArrayList.Clear()
                AllFieldsArrayList.Clear()
                _FindField = Nothing
                _BoundField = Nothing
                Exit Property
            Else
                _DataTableSource = Value
            End If
            ' Captions are filled first so that every item CreateFieldsArrayList copies has a
            ' non-empty caption for its grid header.
            MakeCaptions()
            ' The display list is rebuilt from every column, so a DisplayFields value assigned
            ' before the table is replaced.
            CreateFieldsArrayList()
        End Set
    End Property

    ''' <summary>
    ''' For a plain column, DataColumn.ToString gives the column name, so the getter returns the
    ''' name that was set, or an empty string when no column is known.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Data"), System.ComponentModel.DescriptionAttribute("Το πεδίο που θα χρησιμοποιηθεί για εύρεση στο TextBox"), System.ComponentModel.EditorAttribute(GetType(FindBoundTypeEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Property FindField() As String
        Get
            If _FindField Is Nothing Then
                Return ""
            Else
                Return _FindField.ToString()
            End If
        End Get
        Set(ByVal Value As String)
            ' An empty name leaves _FindField unchanged; outside the designer it only clears the
            ' search box.
            If Value = "" Then
                If Not Me.DesignMode Then
                    txtFind.Text = ""
                    Exit Property
                Else
                    Exit Property
                End If
            End If
            _FindField = New DataColumn
            ' The collection's name lookup returns Nothing for an unknown name; FindData then
            ' reports that no find field is set.
            _FindField = _DataTableSource.Columns(Value)
            ' A change of find column starts with an empty search box at run time.
            If Not Me.DesignMode Then txtFind.Text = ""
        End Set
    End Property

    ''' <summary>
    ''' Lets the host preset the search text; the box is not written in design mode, so only the
    ''' field changes there.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Data"), System.ComponentModel.DescriptionAttribute("Η τιμή  που θα μπει αυτόματα για εύρεση στο TextBox"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Property FindValue() As String
        Get
            Return _FindValue
        End Get
        Set(ByVal Value As String)
            ' Writing txtFind.Text fires txtFind_TextChanged, which copies the same text back into
            ' _FindValue; an unchanged value skips the write.
            If Not Value = _FindValue Then
                _FindValue = Value
                If Not Me.DesignMode Then
                    txtFind.Text = Value
                End If
            Else
                Exit Property
            End If
        End Set
    End Property

    ''' <summary>
    ''' Looked up like FindField. An empty name is ignored, which keeps the previous column, and an
    ''' unknown name leaves Nothing, so the getter returns an empty string and SelectGridRow raises
    ''' its not-set error.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Data"), System.ComponentModel.DescriptionAttribute("Το πεδίο που θα χρησιμοποιηθεί για επιστροφή τιμής από το control"), System.ComponentModel.EditorAttribute(GetType(FindBoundTypeEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Property ReturnField() As String
        Get
            If _BoundField Is Nothing Then
                Return ""
            Else
                Return _BoundField.ToString()
            End If
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                Exit Property
            End If
            _BoundField = New DataColumn
            _BoundField = _DataTableSource.Columns(Value)
        End Set
    End Property

    ''' <summary>
    ''' The setter ignores Nothing, but SelectGridRow writes _BoundValue directly and clears it when
    ''' no row is current.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False), System.ComponentModel.CategoryAttribute("Data"), System.ComponentModel.DescriptionAttribute("H τιμή που θα επιστραφεί, με βάση το ReturnField, από το control"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Public Property ReturnValue() As Object
        Get
            Return _BoundValue
        End Get
        Set(ByVal Value As Object)
            If Value Is Nothing Then Exit Property
            _BoundValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Both directions go through ArrayListToString and StringToArrayList, which raise
    ''' OnErrorFindExpress on failure. Setting it replaces only the display list; AllFieldsArrayList
    ''' still describes every column.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Data"), System.ComponentModel.DescriptionAttribute("Ποιά πεδία θα εμφανίζονται στο Grid"), System.ComponentModel.EditorAttribute(GetType(DisplayFieldsTypeEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Public Property DisplayFields() As String
        Get
            If _FieldsArrayList Is Nothing Then
                Return ""
            Else
                Return ArrayListToString(_FieldsArrayList)
            End If
        End Get
        Set(ByVal Value As String)
            ' An empty text leaves no display fields, and the next search stops with the
            ' no-display-fields error.
            If Value = "" Then _FieldsArrayList.Clear() : Exit Property
            _FieldsArrayList.Clear()
            ' StringToArrayList raises OnErrorFindExpress and returns Nothing when the text can't
            ' be converted. The list then stays empty, as for an empty text.
            _FieldsArrayList = StringToArrayList(Value)
            If _FieldsArrayList Is Nothing Then _FieldsArrayList = New ArrayList
        End Set
    End Property

    ''' <summary>
    ''' Each appearance setter stores the value and applies it to the child control at once; a value
    ''' equal to the stored one returns early.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Appearance"), System.ComponentModel.DescriptionAttribute("Το ForeColor χρώμα για τo TextBox εύρεσης"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Public Property ForeColorTextbox() As Color
        Get
            Return _ForeColorTextBox
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(_ForeColorTextBox) Then Exit Property
            _ForeColorTextBox = Value
            txtFind.ForeColor = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Appearance"), System.ComponentModel.DescriptionAttribute("Το ForeColor χρώμα για τo Button εύρεση"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Public Property ForeColorButton() As Color
        Get
            Return _ForeColorButton
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(_ForeColorButton) Then Exit Property
            _ForeColorButton = Value
            BtnFind.ForeColor = Value
        End Set
    End Property

    ''' <summary>
    ''' The grid colors and the header font are applied to grdData here and are also copied into the
    ''' table style that every search builds, so they persist across searches.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Appearance"), System.ComponentModel.DescriptionAttribute("Το ForeColor χρώμα για τo Header του Grid"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Public Property ForeColorHeaderGrid() As Color
        Get
            Return _ForeColorHeaderGrid
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(_ForeColorHeaderGrid) Then Exit Property
            _ForeColorHeaderGrid = Value
            grdData.HeaderForeColor = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Appearance"), System.ComponentModel.DescriptionAttribute("Το ForeColor χρώμα για τo Text του Grid"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Property ForeColorTextGrid() As Color
        Get
            Return _ForeColorTextGrid
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(_ForeColorTextGrid) Then Exit Property
            _ForeColorTextGrid = Value
            grdData.ForeColor = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Appearance"), System.ComponentModel.DescriptionAttribute("Το ForeColor χρώμα για την επιλεγμένη γραμμή του Grid"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Property ForeColorSelectGrid() As Color
        Get
            Return _ForeColorSelectGrid
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(_ForeColorSelectGrid) Then Exit Property
            _ForeColorSelectGrid = Value
            grdData.SelectionForeColor = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Appearance"), System.ComponentModel.DescriptionAttribute("Το BackColor χρώμα για τo Button εύρεση"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Property BackColorButton() As Color
        Get
            Return _BackColorButton
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(_BackColorButton) Then Exit Property
            _BackColorButton = Value
            BtnFind.BackColor = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Appearance"), System.ComponentModel.DescriptionAttribute("Το BackColor χρώμα για τo Header του Grid"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Property BackColorHeaderGrid() As Color
        Get
            Return _BackColorHeaderGrid
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(_BackColorHeaderGrid) Then Exit Property
            _BackColorHeaderGrid = Value
            grdData.HeaderBackColor = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Appearance"), System.ComponentModel.DescriptionAttribute("Το BackColor χρώμα για τo Grid"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Property BackColorTextGrid() As Color
        Get
            Return _BackColorTextGrid
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(_BackColorTextGrid) Then Exit Property
            _BackColorTextGrid = Value
            grdData.BackColor = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Appearance"), System.ComponentModel.DescriptionAttribute("Το BackColor χρώμα για την επιλεγμένη γραμμή του Grid"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Property BackColorSelectGrid() As Color
        Get
            Return _BackColorSelectGrid
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(_BackColorSelectGrid) Then Exit Property
            _BackColorSelectGrid = Value
            grdData.SelectionBackColor = Value
        End Set
    End Property

    ''' <summary>
    ''' The value is compared with Equals before it is stored, so an unchanged font is not
    ''' reapplied.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Appearance"), System.ComponentModel.DescriptionAttribute("Το Font για τo TextBox εύρεσης"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Property FontTextbox() As Font
        Get
            Return _FontTextBox
        End Get
        Set(ByVal Value As Font)
            If Value.Equals(_FontTextBox) Then Exit Property
            _FontTextBox = Value
            txtFind.Font = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Appearance"), System.ComponentModel.DescriptionAttribute("Το Font για τo Button εύρεσης"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Property FontButton() As Font
        Get
            Return _FontButton
        End Get
        Set(ByVal Value As Font)
            If Value.Equals(_FontButton) Then Exit Property
            _FontButton = Value
            BtnFind.Font = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Appearance"), System.ComponentModel.DescriptionAttribute("Το Font για τo Header του Grid"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Property FontHeaderGrid() As Font
        Get
            Return _FontHeaderGrid
        End Get
        Set(ByVal Value As Font)
            If Value.Equals(_FontHeaderGrid) Then Exit Property
            _FontHeaderGrid = Value
            grdData.HeaderFont = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Appearance"), System.ComponentModel.DescriptionAttribute("Το Font για τo Text του Grid"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Property FontTextGrid() As Font
        Get
            Return _FontTextGrid
        End Get
        Set(ByVal Value As Font)
            If Value.Equals(_FontTextGrid) Then Exit Property
            _FontTextGrid = Value
            grdData.Font = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored and applied only to grdData.ColumnHeadersVisible; the table style built by a search
    ''' does not read it.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Appearance"), System.ComponentModel.DescriptionAttribute("Να εμφανίζονται τα Headers του Grid;"), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Always)> Public Property VisibleGridHeaders() As Boolean
        Get
            Return _VisibleGridHeaders
        End Get
        Set(ByVal value As Boolean)
            If value = _VisibleGridHeaders Then Exit Property
            _VisibleGridHeaders = value
            grdData.ColumnHeadersVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to the base control and is hidden from the designer, like Font
    ''' below.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> Overloads Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal Value As Color)
            MyBase.ForeColor = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False), System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)> Overloads Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal Value As Font)
            MyBase.Font = Value
        End Set
    End Property

    ' == End --------------Support of properties end in PropertyGrid ----


    Public ReadOnly Property About() As String
        Get
            'Επιστρέφει το Author του Control
            Return _strAbout
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent must run first, because grdData is read at the end to seed
    ''' _VisibleGridHeaders.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        _FieldsArrayList = New ArrayList
        AllFieldsArrayList = New ArrayList
        ' A read-only view with no table stands in until the first search replaces it.
        _objDataView = New DataView
        With _objDataView
            .AllowNew = False
            .AllowEdit = False
            .AllowDelete = False
        End With
        _ErrorMsg = ""
        _FindField = Nothing
        _BoundField = Nothing
        ' These values reach the grid through the table style that each search builds; the grid
        ' text defaults to black on white, and the selection to white on blue.
        _ForeColorTextBox = MyBase.ForeColor
        _ForeColorButton = MyBase.ForeColor
        _ForeColorHeaderGrid = MyBase.ForeColor
        _ForeColorTextGrid = Color.Black
        _ForeColorSelectGrid = Color.White
        _BackColorButton = MyBase.BackColor
        _BackColorHeaderGrid = MyBase.BackColor
        _BackColorTextGrid = Color.White
        _BackColorSelectGrid = Color.Blue
        ' Each part gets its own Font object built from the control's font and style, so the four
        ' fonts start equal but are separate objects.
        _FontTextBox = New Font(MyBase.Font, MyBase.Font.Style)
        _FontButton = New Font(MyBase.Font, MyBase.Font.Style)
        _FontHeaderGrid = New Font(MyBase.Font, MyBase.Font.Style)
        _FontTextGrid = New Font(MyBase.Font, MyBase.Font.Style)
        _VisibleGridHeaders = grdData.ColumnHeadersVisible
        _strAbout = "FindExpress 1.0 - By Jane Doe"
    End Sub

    ''' <summary>
    ''' Renames the caption of the column named FieldName, compared without regard to case, and
    ''' updates the matching items in both field lists. A caption that equals, ignoring case, any
    ''' current caption is refused with an error, even the field's own caption. Example: with
    ''' captions Id and Name, SetCaption("Name", "Customer") changes the header to Customer from the
    ''' next search, while SetCaption("Id", "name") is refused.
    ''' </summary>
    Public Sub SetCaption(ByVal FieldName As String, ByVal newCaption As String)
        Dim column As DataColumn
        Dim oldCaption As String
        ' Keeping captions unique matters because GetFieldName maps a caption back to a single
        ' column.
        For Each column In Me._DataTableSource.Columns
            If column.Caption.ToUpper = newCaption.ToUpper Then
                _ErrorMsg = "Το caption υπάρχει ήδη για το πεδίο " + column.ColumnName
                RaiseEvent OnErrorFindExpress()
                Exit Sub
            End If
        Next column

        ' Captures the old caption before replacing it, because list items are matched by that
        ' caption below.
        For Each column In Me._DataTableSource.Columns
            If column.ColumnName.ToUpper = FieldName.ToUpper Then
                oldCaption = column.Caption  'h alliws to column.ToString()
                column.Caption = newCaption
            End If
        Next column

        Dim i As Integer
        ' The grid header texts come from this list, so the new caption shows only after the next
        ' search rebuilds the table style.
        If Not _FieldsArrayList Is Nothing And _FieldsArrayList.Count > 0 Then
            For i = 0 To _FieldsArrayList.Count - 1
                ' The item is a boxed copy; after its caption changes it must be stored back, or
                ' the list keeps the old caption.
                _FieldsArrayListItem = _FieldsArrayList.Item(i)
                If _FieldsArrayListItem.Caption = oldCaption Then
                    _FieldsArrayListItem.Caption = newCaption
                    _FieldsArrayList(i) = _FieldsArrayListItem
                    ' DisplayFields may have narrowed or reordered _FieldsArrayList, so the item of
                    ' AllFieldsArrayList is found by its field name, and only its caption changes.
                    For j As Integer = 0 To AllFieldsArrayList.Count - 1
                        Dim AllItem As FieldsArrayListItem = AllFieldsArrayList(j)
                        If AllItem.FieldName = _FieldsArrayListItem.FieldName Then AllItem.Caption = newCaption : AllFieldsArrayList(j) = AllItem
                    Next j
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Gives every column with an empty caption its column name, so grid headers and caption
    ''' lookups always have text.
    ''' </summary>
    Private Sub MakeCaptions()
        Dim column As DataColumn
        For Each column In _DataTableSource.Columns
            If (column.Caption.Length = 0) Then
                column.Caption = column.ColumnName
            End If
        Next column
    End Sub

    ''' <summary>
    ''' Matches captions without regard to case and returns the first matching column name, or an
    ''' empty string when none matches.
    ''' </summary>
    Private Function GetFieldName(ByVal theCaption As String) As String
        'Επιστρέφει για τον Caption που του δώθηκε το όνομα του Field
        Dim column As DataColumn
        For Each column In Me._DataTableSource.Columns
            If column.Caption.ToUpper = theCaption.ToUpper Then
                Return column.ColumnName
            End If
        Next column
        Return ""
    End Function

    ''' <summary>
    ''' Also fills an empty caption with the column name as a side effect before returning it;
    ''' returns an empty string for an unknown field.
    ''' </summary>
    Private Function GetCaption(ByVal FieldName As String) As String
        'Επιστρέφει για το FieldName που του δώθηκε το Caption του
        Dim column As DataColumn
        For Each column In Me._DataTableSource.Columns
            If column.ColumnName.ToUpper = FieldName.ToUpper Then
                If (column.Caption.Length = 0) Then
                    column.Caption = column.ColumnName
                End If
                Return column.Caption
            End If
        Next column
        Return ""
    End Function

    ''' <summary>
    ''' Rebuilds both field lists from every source column in table order, with width and alignment
    ''' chosen from the upper-cased full type name. Example: an Int32 column Qty gets width 40 and
    ''' right alignment, and a String column Name gets width 90 and left alignment.
    ''' </summary>
    Private Sub CreateFieldsArrayList()  'ΟΧΙ σε ENUM αλλά σε array
        Me._FieldsArrayList.Clear()
        AllFieldsArrayList.Clear()
        Dim column As DataColumn
        Dim DataTypeOfField As String
        For Each column In Me._DataTableSource.Columns
            _FieldsArrayListItem.FieldName = column.ColumnName
            _FieldsArrayListItem.Caption = column.Caption
            _FieldsArrayListItem.DataTypeOfField = column.DataType.ToString()
            DataTypeOfField = UCase(column.DataType.ToString())
            ' Comparing the upper-cased Type.ToString text means only the exact names listed
            ' match; types not listed, such as System.SByte or System.Guid, take the default
            ' branch.
            If DataTypeOfField = "SYSTEM.CHAR" Or DataTypeOfField = "SYSTEM.STRING" Then
                _FieldsArrayListItem.ColWidth = 90
                _FieldsArrayListItem.Alignment = HorizontalAlignment.Left
            ElseIf DataTypeOfField = "SYSTEM.BYTE" Or DataTypeOfField = "SYSTEM.INT16" Or _
               DataTypeOfField = "SYSTEM.INT32" Or DataTypeOfField = "SYSTEM.INT64" Or _
               DataTypeOfField = "SYSTEM.UINT16" Or DataTypeOfField = "SYSTEM.UINT32" Or _
               DataTypeOfField = "SYSTEM.UINT64" Or DataTypeOfField = "SYSTEM.SINGLE" Or _
               DataTypeOfField = "SYSTEM.DECIMAL" Or DataTypeOfField = "SYSTEM.DOUBLE" Then
                _FieldsArrayListItem.ColWidth = 40
                _FieldsArrayListItem.Alignment = HorizontalAlignment.Right
            ElseIf DataTypeOfField = "SYSTEM.DATETIME" Then
                _FieldsArrayListItem.ColWidth = 70
                _FieldsArrayListItem.Alignment = HorizontalAlignment.Right
            ElseIf DataTypeOfField = "SYSTEM.BOOLEAN" Then
                _FieldsArrayListItem.ColWidth = 60
                _FieldsArrayListItem.Alignment = HorizontalAlignment.Center
            Else
                ' Any other type gets width 70 and left alignment.
                _FieldsArrayListItem.ColWidth = 70
                _FieldsArrayListItem.Alignment = HorizontalAlignment.Left
            End If
            ' Each Add boxes its own copy of the structure, so the two lists hold separate items;
            ' this is why SetCaption must update both.
            _FieldsArrayList.Add(_FieldsArrayListItem)
            AllFieldsArrayList.Add(_FieldsArrayListItem)
        Next column
    End Sub

    Private Sub BtnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnFind.Click
        FindData()
    End Sub

    ''' <summary>
    ''' Runs a search: it checks the setup, builds a DataTable.Select filter from the search text by
    ''' the find column's type, and copies the matching rows into a new table of the display fields.
    ''' It then binds the grid to that table's view. It returns False after an error event or an
    ''' invalid-value message box, and True once the grid shows the result; the callers ignore the
    ''' result.
    ''' </summary>
    Private Function FindData() As Boolean
        'Δημιουργεί ένα String που θα συμμετέχει στο SQL Filter και στην επιστροφή του DataView
        Dim tbl As New DataTable
        Try
            ' The find column and at least one display field are required; each missing one stops
            ' the search with its own message.
            If _FindField Is Nothing Then
                ErrorMsg = "Δεν έχει καθοριστεί πεδίο εύρεσης FindField. Ίσως δεν δόθηκε σωστά"
                RaiseEvent OnErrorFindExpress()
                Return False
            End If
            If _FieldsArrayList.Count = 0 Then
                ErrorMsg = "Δεν έχoυν καθοριστεί πεδία εμφάνισης στο Grid"
                RaiseEvent OnErrorFindExpress()
                Return False
            End If

            Dim strField As String
            strField = _FindField.ColumnName
            Dim FindFieldDataType As String
            FindFieldDataType = UCase(_FindField.DataType.ToString())
            Dim strFilter As String
            If FindFieldDataType = "SYSTEM.CHAR" Or FindFieldDataType = "SYSTEM.STRING" Then
                ' String and Char columns use a prefix match with quotes doubled. Example: typing
                ' O'Br on column Name gives Name LIKE 'O''Br%', and an empty box gives LIKE '%',
                ' which lists every row whose value is not null.
                strFilter = strField + " LIKE '" + Replace(_FindValue, "'", "''") + "%'"
            ElseIf Len(_FindValue) = 0 Then
                ' An empty box on a field of another type lists every row too: an empty filter.
                strFilter = ""
            ElseIf FindFieldDataType = "SYSTEM.DATETIME" Then
                If CheckValid(_FindValue) Then
                    ' Dates go in # delimiters, after IsDate has accepted the text in the local
                    ' culture. The filter reads dates in the invariant culture, so they are
                    ' written in it.
                    strFilter = strField + "=#" + CDate(_FindValue).ToString(System.Globalization.CultureInfo.InvariantCulture) + "#"
                Else
                    MsgBox("Δεν δώσατε έγκυρη τιμή στο πεδίο εύρεσης. Θέλει ημερομηνία", MsgBoxStyle.Exclamation, "Λάθος τιμή")
                    Me.txtFind.Select()
                    Return False
                End If
            ElseIf FindFieldDataType = "SYSTEM.BYTE" Or FindFieldDataType = "SYSTEM.INT16" Or _
               FindFieldDataType = "SYSTEM.INT32" Or FindFieldDataType = "SYSTEM.INT64" Or _
               FindFieldDataType = "SYSTEM.UINT16" Or FindFieldDataType = "SYSTEM.UINT32" Or _
               FindFieldDataType = "SYSTEM.UINT64" Or FindFieldDataType = "SYSTEM.SINGLE" Or _
               FindFieldDataType = "SYSTEM.DECIMAL" Or FindFieldDataType = "SYSTEM.DOUBLE" Then
                ' Numeric text goes into the filter as typed once IsNumeric accepts it. Example:
                ' 12 on column Qty gives Qty=12.
                If CheckValid(_FindValue) Then
                    strFilter = strField + "=" + _FindValue
                Else
                    MsgBox("Δεν δώσατε έγκυρη τιμή στο πεδίο εύρεσης. Θέλει αριθμό", MsgBoxStyle.Exclamation, "Λάθος τιμή")
                    Me.txtFind.Select()
                    Return False
                End If
            ElseIf FindFieldDataType = "SYSTEM.BOOLEAN" Then
                ' Accepts any text that CBool converts, such as True or false, and puts it into
                ' the filter as typed.
                If CheckValid(_FindValue) Then
                    strFilter = strField + "=" + _FindValue
                Else
                    MsgBox("Δεν δώσατε έγκυρη τιμή στο πεδίο εύρεσης. Θέλει True ή False", MsgBoxStyle.Exclamation, "Λάθος τιμή")
                    Me.txtFind.Select()
                    Return False
                End If
            Else
                ' Other types are compared with the raw text and no check; text the filter syntax
                ' cannot parse makes Select throw, which the Catch turns into an error event.
                strFilter = strField + "=" + _FindValue
            End If
            _DataTableSource.Select()
            ' With an empty filter, Select returns every row of the source table.
            Dim RowsSelected() As DataRow = _DataTableSource.Select(strFilter)
            ' Fills tbl in place; on failure the helper has already set ErrorMsg, so only the
            ' event is raised here.
            If Not CreateTableFromArrayListAndCopyData(RowsSelected, tbl) Then
                RaiseEvent OnErrorFindExpress()
                Return False
            End If

            ' The new table's default view becomes the grid source, made read-only so the grid
            ' cannot add, edit or delete rows.
            Me._objDataView = tbl.DefaultView
            With Me._objDataView
                .AllowNew = False
                .AllowEdit = False
                .AllowDelete = False
            End With
            ' CreateDataGrid also sets ErrorMsg itself when it fails.
            If Not CreateDataGrid() Then
                RaiseEvent OnErrorFindExpress()
                Return False
            End If
            Return True
        Catch ex As Exception
            ErrorMsg = "Πρόβλημα στη FindData" + vbCrLf + ex.Message
            RaiseEvent OnErrorFindExpress()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True for empty text, for numeric text on numeric columns, for text IsDate accepts on
    ''' DateTime columns, and for text CBool converts on Boolean columns; all other column types
    ''' pass unchecked.
    ''' </summary>
    Private Function CheckValid(ByVal FindValue As String) As Boolean
        'Ελέγχει την τιμή η οποία προς εύρεση
        If FindValue.Length = 0 Then Return True

        Try
            Dim FindFieldDataType As String
            FindFieldDataType = UCase(_FindField.DataType.ToString())
            ' The same type list as FindData and CreateFieldsArrayList, so a type added in one
            ' place must be added in the others.
            If FindFieldDataType = "SYSTEM.BYTE" Or FindFieldDataType = "SYSTEM.INT16" Or _
               FindFieldDataType = "SYSTEM.INT32" Or FindFieldDataType = "SYSTEM.INT64" Or _
               FindFieldDataType = "SYSTEM.UINT16" Or FindFieldDataType = "SYSTEM.UINT32" Or _
               FindFieldDataType = "SYSTEM.UINT64" Or FindFieldDataType = "SYSTEM.SINGLE" Or _
               FindFieldDataType = "SYSTEM.DECIMAL" Or FindFieldDataType = "SYSTEM.DOUBLE" Then
                If IsNumeric(_FindValue) Then
                    Return True
                Else
                    Return False
                End If
            ElseIf FindFieldDataType = "SYSTEM.DATETIME" Then
                If IsDate(_FindValue) Then
                    Return True
                Else
                    Return False
                End If
            ElseIf FindFieldDataType = "SYSTEM.BOOLEAN" Then
                ' CBool throws InvalidCastException on text such as yes, and the Catch turns that
                ' into False.
                Dim blnValue As Boolean = CBool(FindValue)
                Return True
            Else
                Return True
            End If
        Catch
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Builds the result table's columns from the display list, in its order, with name, caption
    ''' and type, then copies each selected row field by field. Returns True on success; on any
    ''' exception it sets ErrorMsg and returns False without raising an event.
    ''' </summary>
    Private Function CreateTableFromArrayListAndCopyData(ByRef RowsSelected() As DataRow, ByRef tbl As DataTable) As Boolean
        'Δημιουργεί ένα DataTable όμοιο με το DataTableSource
        'που είναι γεμάτο με την επιλογή από το DataTableSource
        Dim col As DataColumn
        Dim i As Integer
        Dim SourceRow As DataRow
        Dim DestRow As DataRow
        Try
            For i = 0 To _FieldsArrayList.Count - 1
                _FieldsArrayListItem = _FieldsArrayList(i)
                col = New DataColumn
                With col
                    .ColumnName = _FieldsArrayListItem.FieldName
                    .Caption = _FieldsArrayListItem.Caption
                    ' GetType resolves the stored full type name back to a type for the new
                    ' column.
                    .DataType = System.Type.GetType(_FieldsArrayListItem.DataTypeOfField)
                End With
                tbl.Columns.Add(col)
                col.Dispose()
            Next i
            ' Example: with display fields Name and Qty, each selected source row adds a row
            ' holding only its Name and Qty values.
            For Each SourceRow In RowsSelected
                DestRow = tbl.NewRow
                For Each col In tbl.Columns
                    ' Values are copied by column name, so a display field that the source table
                    ' lacks throws and ends in the False path.
                    DestRow.Item(col.ColumnName) = SourceRow.Item(col.ColumnName)
                Next col
                tbl.Rows.Add(DestRow)
            Next SourceRow
            Return True
        Catch ex As Exception
            ErrorMsg = "Δεν μπορώ να δημιουργήσω τον tbl και να αντιγράψω δεδομένα." + vbCrLf + ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Binds the grid to _objDataView and replaces its table style with one built from the
    ''' appearance fields and the display list. It then widens the control and its parent form when
    ''' the columns need more room, and returns False with ErrorMsg set on any exception.
    ''' </summary>
    Private Function CreateDataGrid() As Boolean
        'Καθορίζει το περιεχόμενο του Grid και τις ιδιότητες του
        Dim GridColumnStyle As DataGridTextBoxColumn
        Dim i As Integer
        Dim wColWidthSum As Integer = 0
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The data source is set before the style is added; the style takes effect by matching
            ' its MappingName to the bound table's name.
            grdData.DataSource = Me._objDataView

            Dim GridTableStyle As New System.Windows.Forms.DataGridTableStyle
            GridTableStyle.MappingName = _objDataView.Table.TableName
            GridTableStyle.ForeColor = _ForeColorTextGrid
            GridTableStyle.BackColor = _BackColorTextGrid
            GridTableStyle.HeaderForeColor = _ForeColorHeaderGrid
            GridTableStyle.HeaderBackColor = _BackColorHeaderGrid
            GridTableStyle.HeaderFont = _FontHeaderGrid
            GridTableStyle.SelectionForeColor = _ForeColorSelectGrid
            GridTableStyle.SelectionBackColor = _BackColorSelectGrid

            ' One text column style per display field, in list order, carrying the item's caption,
            ' width and alignment.
            For i = 0 To _FieldsArrayList.Count - 1
                _FieldsArrayListItem = _FieldsArrayList(i)
                GridColumnStyle = New DataGridTextBoxColumn
                GridColumnStyle.MappingName = _FieldsArrayListItem.FieldName
                GridColumnStyle.HeaderText = _FieldsArrayListItem.Caption
                GridColumnStyle.Width = _FieldsArrayListItem.ColWidth
                wColWidthSum = wColWidthSum + GridColumnStyle.Width
                GridColumnStyle.Alignment = _FieldsArrayListItem.Alignment
                ' A click on a cell gives the column's edit box the focus, and that box never
                ' passes Enter or F5 on to grdData_KeyUp. Disabled, it leaves the keys to the grid.
                GridColumnStyle.TextBox.Enabled = False
                GridTableStyle.GridColumnStyles.Add(GridColumnStyle)
                GridColumnStyle.Dispose()
            Next i
            ' Each search replaces the previous style, which has the same MappingName.
            grdData.TableStyles.Clear()
            grdData.TableStyles.Add(GridTableStyle)
            GridTableStyle.Dispose()
            ' Example: widths 90, 40 and 70 sum to 200; in a control 180 wide, 230 exceeds 180, so
            ' the form becomes 260 wide and the control 250.
            If (wColWidthSum + 30) > Me.Width Then
                Me.ParentForm.Width = (wColWidthSum + 60)
                Me.Width = (wColWidthSum + 50)
            End If
            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ErrorMsg = "Δεν μπορώ να δημιουργήσω το DataGrid" + vbCrLf + ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Keeps _FindValue equal to the typed text, so FindData and the FindValue getter both see what
    ''' the user typed.
    ''' </summary>
    Private Sub txtFind_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFind.TextChanged
        _FindValue = txtFind.Text
    End Sub

    ''' <summary>
    ''' Puts the button's own color back after the control's background changes, so the button keeps
    ''' BackColorButton.
    ''' </summary>
    Protected Overrides Sub OnBackColorChanged(ByVal e As System.EventArgs)
        MyBase.OnBackColorChanged(e)
        BtnFind.BackColor = _BackColorButton
    End Sub

    ''' <summary>
    ''' Escape on the control itself raises OnEscPressed and marks the key handled; other keys are
    ''' left unhandled for the host.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        If e.KeyCode = Keys.Escape Then
            RaiseEvent OnEscPressed()
            e.Handled = True
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub txtFind_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFind.KeyUp
        ' MyBase.OnKeyUp raises the control's KeyUp event for the host with the text box's key,
        ' without running the override above, so Escape is handled again here.
        MyBase.OnKeyUp(e)
        Select Case e.KeyCode
            Case Keys.Escape
                RaiseEvent OnEscPressed()
                e.Handled = True
            Case Keys.Enter
                ' Enter searches the same way as the button; the search result is not used.
                FindData()
        End Select
    End Sub

    Private Sub BtnFind_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BtnFind.KeyUp
        MyBase.OnKeyUp(e)
        Select Case e.KeyCode
            Case Keys.Escape
                RaiseEvent OnEscPressed()
                e.Handled = True
            Case Keys.Enter
                FindData()
        End Select
    End Sub

    ''' <summary>
    ''' Forwards the key to the host as the text box handler does; Enter and F5 pick the current row
    ''' because the disabled column edit boxes leave these keys to the grid.
    ''' </summary>
    Private Sub grdData_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdData.KeyUp
        MyBase.OnKeyUp(e)
        Select Case e.KeyCode
            Case Keys.Escape
                RaiseEvent OnEscPressed()
                e.Handled = True
            Case Keys.Enter, Keys.F5
                Me.SelectGridRow()
        End Select
    End Sub

    Private Sub grdData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdData.DoubleClick
        SelectGridRow()
    End Sub

    ''' <summary>
    ''' Stores the return column's value from the grid's current row and raises OnSelected. It
    ''' raises the error event when ReturnField is unset or not among the displayed columns.
    ''' </summary>
    Private Sub SelectGridRow()
        If Me.ReturnField = "" Then
            ErrorMsg = "Δεν έχει καθοριστεί το ReturnField. Ίσως δεν δόθηκε σωστά"
            RaiseEvent OnErrorFindExpress()
            Exit Sub
        Else
            Dim dr As Integer = grdData.CurrentRowIndex
            ' With no current row the index is negative, or 0 on a grid with no rows. The returned
            ' value is then cleared and OnSelected is not raised.
            If dr >= 0 And dr < Me._objDataView.Count Then
                ' CurrentRowIndex is a position in _objDataView, the grid's data source.
                ' ReturnField must name a column of the copied table, which holds only the display
                ' fields, so a return field that is not one of them raises the error event.
                If Not Me._objDataView.Table.Columns.Contains(ReturnField) Then
                    ErrorMsg = "Το ReturnField δεν είναι πεδίο εμφάνισης στο Grid"
                    RaiseEvent OnErrorFindExpress()
                    Exit Sub
                End If
                ' Example: with ReturnField Id and display fields Id and Name, choosing the second
                ' row stores that row's Id value.
                _BoundValue = Me._objDataView.Item(dr)(ReturnField)
                RaiseEvent OnSelected()
            Else
                ' No current row clears the value without raising any event.
                _BoundValue = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' OK picks the current row like a double-click or Enter in the grid.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SelectGridRow()
    End Sub

    ''' <summary>
    ''' Cancel behaves like Escape, leaving the response to the host.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent OnEscPressed()
    End Sub

    '-----------------------------------------------------------
    Public Function ArrayListToString(ByVal FieldsArrayList As ArrayList) As String
        Dim strDisplayFields As String = ""
        Dim ErrorMsg As String
        ErrorMsg = ""
        ' The conversion itself is done by Module1.ConvertArrayListToString, which receives the
        ' message variable.
        strDisplayFields = Module1.ConvertArrayListToString(FieldsArrayList, ErrorMsg)
        If ErrorMsg.Length > 0 Then
            Me.ErrorMsg = ErrorMsg
            RaiseEvent OnErrorFindExpress()
            Return ""
        Else
            Return strDisplayFields
        End If
    End Function

    ''' <summary>
    ''' Mirror of ArrayListToString: a non-empty message after the conversion raises the error event
    ''' and returns Nothing instead of a list.
    ''' </summary>
    Public Function StringToArrayList(ByVal strFieldItems As String) As ArrayList
        Dim ErrorMsg As String
        Dim fieldItems As ArrayList
        ErrorMsg = ""
        ' The conversion is done by Module1.ConvertStringToArrayList, which receives the message
        ' variable.
        fieldItems = Module1.ConvertStringToArrayList(strFieldItems, ErrorMsg)
        If ErrorMsg.Length > 0 Then
            Me.ErrorMsg = ErrorMsg
            RaiseEvent OnErrorFindExpress()
            Return Nothing
        Else
            Return fieldItems
        End If
    End Function

End Class
