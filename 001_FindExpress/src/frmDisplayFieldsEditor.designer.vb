<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDisplayFieldsEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents cboAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents chkListFields As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnUpArrow As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BtnDownArrow As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCaption As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkListFields = New System.Windows.Forms.CheckedListBox
        Me.btnUpArrow = New System.Windows.Forms.Button
        Me.BtnDownArrow = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtCaption = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtWidth = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboAlignment = New System.Windows.Forms.ComboBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Πεδία:"
        '
        'chkListFields
        '
        Me.chkListFields.Location = New System.Drawing.Point(8, 24)
        Me.chkListFields.Name = "chkListFields"
        Me.chkListFields.Size = New System.Drawing.Size(160, 184)
        Me.chkListFields.TabIndex = 1
        '
        'btnUpArrow
        '
        Me.btnUpArrow.Location = New System.Drawing.Point(176, 24)
        Me.btnUpArrow.Name = "btnUpArrow"
        Me.btnUpArrow.Size = New System.Drawing.Size(64, 24)
        Me.btnUpArrow.TabIndex = 2
        Me.btnUpArrow.Text = "Πάνω"
        '
        'BtnDownArrow
        '
        Me.BtnDownArrow.Location = New System.Drawing.Point(176, 56)
        Me.BtnDownArrow.Name = "BtnDownArrow"
        Me.BtnDownArrow.Size = New System.Drawing.Size(64, 24)
        Me.BtnDownArrow.TabIndex = 3
        Me.BtnDownArrow.Text = "Κάτω"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(176, 98)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Caption:"
        '
        'txtCaption
        '
        Me.txtCaption.Location = New System.Drawing.Point(240, 96)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(96, 20)
        Me.txtCaption.TabIndex = 5
        Me.txtCaption.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(176, 126)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Width:"
        '
        'txtWidth
        '
        Me.txtWidth.Location = New System.Drawing.Point(240, 124)
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(96, 20)
        Me.txtWidth.TabIndex = 7
        Me.txtWidth.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(176, 154)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Alignment:"
        '
        'cboAlignment
        '
        Me.cboAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlignment.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.cboAlignment.Location = New System.Drawing.Point(240, 152)
        Me.cboAlignment.Name = "cboAlignment"
        Me.cboAlignment.Size = New System.Drawing.Size(96, 21)
        Me.cboAlignment.TabIndex = 9
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(176, 200)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 24)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(264, 200)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 24)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Ακύρωση"
        '
        'frmDisplayFieldsEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(344, 232)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnCancel, Me.btnOK, Me.cboAlignment, Me.Label4, Me.txtWidth, Me.Label3, Me.txtCaption, Me.Label2, Me.BtnDownArrow, Me.btnUpArrow, Me.chkListFields, Me.Label1})
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDisplayFieldsEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Πεδία εμφάνισης"
        Me.ResumeLayout(False)

    End Sub
End Class
