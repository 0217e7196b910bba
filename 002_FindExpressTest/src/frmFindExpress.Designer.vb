Option Strict On
Option Explicit On 

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFindExpress
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents FindExpress1 As FindExpress.FindExpress
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FindExpress1 = New FindExpress.FindExpress
        Me.SuspendLayout()
        '
        'FindExpress1
        '
        Me.FindExpress1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FindExpress1.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.FindExpress1.BackColorButton = System.Drawing.SystemColors.Control
        Me.FindExpress1.BackColorHeaderGrid = System.Drawing.SystemColors.Control
        Me.FindExpress1.BackColorSelectGrid = System.Drawing.Color.Blue
        Me.FindExpress1.BackColorTextGrid = System.Drawing.SystemColors.Window
        Me.FindExpress1.DataTableSource = Nothing
        Me.FindExpress1.DisplayFields = ""
        Me.FindExpress1.ErrorMsg = ""
        Me.FindExpress1.FindField = ""
        Me.FindExpress1.FindValue = Nothing
        Me.FindExpress1.FontButton = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FindExpress1.FontHeaderGrid = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FindExpress1.FontTextbox = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FindExpress1.FontTextGrid = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FindExpress1.ForeColorButton = System.Drawing.SystemColors.ControlText
        Me.FindExpress1.ForeColorHeaderGrid = System.Drawing.SystemColors.ControlText
        Me.FindExpress1.ForeColorSelectGrid = System.Drawing.Color.White
        Me.FindExpress1.ForeColorTextbox = System.Drawing.Color.Red
        Me.FindExpress1.ForeColorTextGrid = System.Drawing.Color.Magenta
        Me.FindExpress1.Name = "FindExpress1"
        Me.FindExpress1.ReturnField = ""
        Me.FindExpress1.ReturnValue = Nothing
        Me.FindExpress1.Size = New System.Drawing.Size(280, 176)
        Me.FindExpress1.TabIndex = 1
        Me.FindExpress1.VisibleGridHeaders = False
        '
        'frmFindExpress
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(280, 181)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.FindExpress1})
        Me.Name = "frmFindExpress"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " Γρήγορη εύρεση κωδικού"
        Me.ResumeLayout(False)

    End Sub

End Class
