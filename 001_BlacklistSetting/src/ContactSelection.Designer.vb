<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ContactSelection
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nella finestra del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.SelectMnu = New System.Windows.Forms.MenuItem
        Me.AbortMnu = New System.Windows.Forms.MenuItem
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.NamePhone = New System.Windows.Forms.ColumnHeader
        Me.PhoneNumber = New System.Windows.Forms.ColumnHeader
        Me.PhoneTab = New System.Windows.Forms.TabControl
        Me.Phone = New System.Windows.Forms.TabPage
        Me.Sim = New System.Windows.Forms.TabPage
        Me.ListView2 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.PhoneTab.SuspendLayout()
        Me.Phone.SuspendLayout()
        Me.Sim.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.SelectMnu)
        Me.mainMenu1.MenuItems.Add(Me.AbortMnu)
        '
        'SelectMnu
        '
        Me.SelectMnu.Text = "Inserisci"
        '
        'AbortMnu
        '
        Me.AbortMnu.Text = "Annulla"
        '
        'ListView1
        '
        Me.ListView1.Columns.Add(Me.NamePhone)
        Me.ListView1.Columns.Add(Me.PhoneNumber)
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular)
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(240, 244)
        Me.ListView1.TabIndex = 0
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'NamePhone
        '
        Me.NamePhone.Text = "Name"
        Me.NamePhone.Width = 200
        '
        'PhoneNumber
        '
        Me.PhoneNumber.Text = "Phone"
        Me.PhoneNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PhoneNumber.Width = 0
        '
        'PhoneTab
        '
        Me.PhoneTab.Controls.Add(Me.Phone)
        Me.PhoneTab.Controls.Add(Me.Sim)
        Me.PhoneTab.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.PhoneTab.Location = New System.Drawing.Point(0, 0)
        Me.PhoneTab.Name = "PhoneTab"
        Me.PhoneTab.SelectedIndex = 0
        Me.PhoneTab.Size = New System.Drawing.Size(240, 268)
        Me.PhoneTab.TabIndex = 2
        '
        'Phone
        '
        Me.Phone.Controls.Add(Me.ListView1)
        Me.Phone.Location = New System.Drawing.Point(0, 0)
        Me.Phone.Name = "Phone"
        Me.Phone.Size = New System.Drawing.Size(240, 244)
        Me.Phone.Tag = "Phone Contacts"
        Me.Phone.Text = "Phone Contacts"
        '
        'Sim
        '
        Me.Sim.Controls.Add(Me.ListView2)
        Me.Sim.Location = New System.Drawing.Point(0, 0)
        Me.Sim.Name = "Sim"
        Me.Sim.Size = New System.Drawing.Size(232, 240)
        Me.Sim.Tag = "SIM Contacts"
        Me.Sim.Text = "Sim Contatcs"
        '
        'ListView2
        '
        Me.ListView2.Columns.Add(Me.ColumnHeader1)
        Me.ListView2.Columns.Add(Me.ColumnHeader2)
        Me.ListView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView2.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular)
        Me.ListView2.FullRowSelect = True
        Me.ListView2.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView2.Location = New System.Drawing.Point(0, 0)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(232, 240)
        Me.ListView2.TabIndex = 1
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 200
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Phone"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 60
        '
        'ContactSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.PhoneTab)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "ContactSelection"
        Me.Tag = "Contact Selection"
        Me.PhoneTab.ResumeLayout(False)
        Me.Phone.ResumeLayout(False)
        Me.Sim.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents SelectMnu As System.Windows.Forms.MenuItem
    Friend WithEvents AbortMnu As System.Windows.Forms.MenuItem
    Friend WithEvents NamePhone As System.Windows.Forms.ColumnHeader
    Friend WithEvents PhoneNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents PhoneTab As System.Windows.Forms.TabControl
    Friend WithEvents Phone As System.Windows.Forms.TabPage
    Friend WithEvents Sim As System.Windows.Forms.TabPage
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
End Class
