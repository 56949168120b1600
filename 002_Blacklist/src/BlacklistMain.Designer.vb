<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlacklistMain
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla all'interno dell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlacklistMain))
        Me.ControlTimer = New System.Windows.Forms.Timer()
        Me.NotifyIcn = New Microsoft.WindowsCE.Forms.Notification()
        Me.IconList = New System.Windows.Forms.ImageList()
        Me.SuspendLayout()
        '
        'ControlTimer
        '
        Me.ControlTimer.Enabled = True
        Me.ControlTimer.Interval = 5
        '
        'NotifyIcn
        '
        Me.NotifyIcn.Caption = "Blacklist"
        Me.NotifyIcn.Icon = CType(resources.GetObject("NotifyIcn.Icon"), System.Drawing.Icon)
        Me.NotifyIcn.InitialDuration = 0
        Me.NotifyIcn.Text = ""
        '
        'IconList
        '
        Me.IconList.ImageSize = New System.Drawing.Size(32, 32)
        Me.IconList.Images.Clear()
        Me.IconList.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Icon))
        Me.IconList.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Icon))
        '
        'BlacklistMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(0, 0)
        Me.ControlBox = False
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ForeColor = System.Drawing.Color.Yellow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "BlacklistMain"
        Me.Tag = "System"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ControlTimer As System.Windows.Forms.Timer
    Friend WithEvents NotifyIcn As Microsoft.WindowsCE.Forms.Notification
    Friend WithEvents IconList As System.Windows.Forms.ImageList

End Class
